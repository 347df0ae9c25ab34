Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Config
Imports System.Runtime.InteropServices
Imports VELRELIA.Graphisme
Imports System.ComponentModel

Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsActif.TS_Filtrer

Partial Public Class frmRetard
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRetard))
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim optTypeEditionValueListItem As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim optTypeEditionValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim optTypeEditionValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim optTypeEditionValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim optTypeEditionValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim optTypeEditionValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim optEditionValueListItem As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageMatin = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GrilleM = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitre13M = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleDimM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSamM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleVenM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleJeuM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMerM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMarM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleLunM = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageApresMidi = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitre20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre19 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre17 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre15 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre13AM = New Infragistics.Win.Misc.UltraLabel
        Me.GrilleAP = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleDimAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSamAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleVenAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleJeuAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMerAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMarAP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleLunAP = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageHisto = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelectHisto = New System.Windows.Forms.GroupBox
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.grdHistoRetard = New VELRELIA.ControlsLook.TS_Grid
        Me.grpTypeHisto = New System.Windows.Forms.GroupBox
        Me.cptNbRetardHisto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreNbRetardHisto = New System.Windows.Forms.Label
        Me.optTypeHisto = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpEditionPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.cboAcquitte = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblAcquitte = New Infragistics.Win.Misc.UltraLabel
        Me.triRetard = New VELRELIA.ControlsLook.TS_ComboTri
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.filterRetard = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpImprimante = New System.Windows.Forms.GroupBox
        Me.cboEditionImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdEditionImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.tabPageGrille = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdSaisieRapide = New Infragistics.Win.Misc.UltraButton
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BoutonsGrille = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreGrille = New System.Windows.Forms.Label
        Me.tabGrille = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.grdGrille = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAppliquerConfig = New Infragistics.Win.Misc.UltraButton
        Me.BoutonsConfig = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdConfig = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfig = New System.Windows.Forms.Label
        Me.tabRetard = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageMotif = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsRetardMotif = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdRetardMotif = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreMotif = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.tabPageMatin.SuspendLayout()
        Me.tabPageApresMidi.SuspendLayout()
        Me.tabPageHisto.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectHisto.SuspendLayout()
        Me.grpTypeHisto.SuspendLayout()
        CType(Me.cptNbRetardHisto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTypeHisto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEditionPeriode.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.cboAcquitte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimante.SuspendLayout()
        Me.tabPageGrille.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.tabGrille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGrille.SuspendLayout()
        Me.tabPageConfig.SuspendLayout()
        CType(Me.tabRetard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRetard.SuspendLayout()
        Me.tabPageMotif.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabRetard)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabRetard, 0)
        '
        'tabPageMatin
        '
        Me.tabPageMatin.Controls.Add(Me.GrilleM)
        Me.tabPageMatin.Controls.Add(Me.lblTitre13M)
        Me.tabPageMatin.Controls.Add(Me.lblTitre12)
        Me.tabPageMatin.Controls.Add(Me.lblTitre11)
        Me.tabPageMatin.Controls.Add(Me.lblTitre10)
        Me.tabPageMatin.Controls.Add(Me.lblTitre9)
        Me.tabPageMatin.Controls.Add(Me.lblTitre8)
        Me.tabPageMatin.Controls.Add(Me.lblTitre7)
        Me.tabPageMatin.Controls.Add(Me.lblTitre6)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleDimM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleSamM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleVenM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleJeuM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleMerM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleMarM)
        Me.tabPageMatin.Controls.Add(Me.lblTitreGrilleLunM)
        Me.tabPageMatin.Location = New System.Drawing.Point(2, 21)
        Me.tabPageMatin.Name = "tabPageMatin"
        Me.tabPageMatin.Size = New System.Drawing.Size(615, 238)
        '
        'GrilleM
        '
        Me.GrilleM.AllowDrop = True
        Me.GrilleM.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleM.BackColor = System.Drawing.Color.Transparent
        Me.GrilleM.BeginTime = "06:00"
        Me.GrilleM.BoutonVisible = True
        Me.GrilleM.Location = New System.Drawing.Point(72, 16)
        Me.GrilleM.Name = "GrilleM"
        Me.GrilleM.NbJours = 7
        Me.GrilleM.NbMinuteSection = 5
        Me.GrilleM.NbSections = 84
        Me.GrilleM.Regroupements = 12
        Me.GrilleM.Size = New System.Drawing.Size(535, 216)
        Me.GrilleM.SpaceGroup = 2
        Me.GrilleM.SpaceJour = 9
        Me.GrilleM.TabIndex = 1
        Me.GrilleM.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleM.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitre13M
        '
        Me.lblTitre13M.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre13M.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre13M.Location = New System.Drawing.Point(570, 0)
        Me.lblTitre13M.Name = "lblTitre13M"
        Me.lblTitre13M.Size = New System.Drawing.Size(26, 17)
        Me.lblTitre13M.TabIndex = 0
        Me.lblTitre13M.Text = "13h"
        '
        'lblTitre12
        '
        Me.lblTitre12.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre12.Location = New System.Drawing.Point(498, 0)
        Me.lblTitre12.Name = "lblTitre12"
        Me.lblTitre12.Size = New System.Drawing.Size(26, 17)
        Me.lblTitre12.TabIndex = 0
        Me.lblTitre12.Text = "12h"
        '
        'lblTitre11
        '
        Me.lblTitre11.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre11.Location = New System.Drawing.Point(424, 0)
        Me.lblTitre11.Name = "lblTitre11"
        Me.lblTitre11.Size = New System.Drawing.Size(26, 17)
        Me.lblTitre11.TabIndex = 0
        Me.lblTitre11.Text = "11h"
        '
        'lblTitre10
        '
        Me.lblTitre10.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre10.Location = New System.Drawing.Point(352, 0)
        Me.lblTitre10.Name = "lblTitre10"
        Me.lblTitre10.Size = New System.Drawing.Size(26, 17)
        Me.lblTitre10.TabIndex = 0
        Me.lblTitre10.Text = "10h"
        '
        'lblTitre9
        '
        Me.lblTitre9.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre9.Location = New System.Drawing.Point(283, 0)
        Me.lblTitre9.Name = "lblTitre9"
        Me.lblTitre9.Size = New System.Drawing.Size(19, 17)
        Me.lblTitre9.TabIndex = 0
        Me.lblTitre9.Text = "9h"
        '
        'lblTitre8
        '
        Me.lblTitre8.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre8.Location = New System.Drawing.Point(209, 0)
        Me.lblTitre8.Name = "lblTitre8"
        Me.lblTitre8.Size = New System.Drawing.Size(19, 17)
        Me.lblTitre8.TabIndex = 0
        Me.lblTitre8.Text = "8h"
        '
        'lblTitre7
        '
        Me.lblTitre7.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre7.Location = New System.Drawing.Point(135, 0)
        Me.lblTitre7.Name = "lblTitre7"
        Me.lblTitre7.Size = New System.Drawing.Size(19, 17)
        Me.lblTitre7.TabIndex = 0
        Me.lblTitre7.Text = "7h"
        '
        'lblTitre6
        '
        Me.lblTitre6.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre6.Location = New System.Drawing.Point(63, 0)
        Me.lblTitre6.Name = "lblTitre6"
        Me.lblTitre6.Size = New System.Drawing.Size(19, 17)
        Me.lblTitre6.TabIndex = 0
        Me.lblTitre6.Text = "6h"
        '
        'lblTitreGrilleDimM
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleDimM.Appearance = Appearance3
        Me.lblTitreGrilleDimM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleDimM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleDimM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleDimM.Location = New System.Drawing.Point(8, 208)
        Me.lblTitreGrilleDimM.Name = "lblTitreGrilleDimM"
        Me.lblTitreGrilleDimM.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreGrilleDimM.TabIndex = 0
        Me.lblTitreGrilleDimM.Text = "Dimanche"
        '
        'lblTitreGrilleSamM
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSamM.Appearance = Appearance4
        Me.lblTitreGrilleSamM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSamM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleSamM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSamM.Location = New System.Drawing.Point(8, 176)
        Me.lblTitreGrilleSamM.Name = "lblTitreGrilleSamM"
        Me.lblTitreGrilleSamM.Size = New System.Drawing.Size(48, 18)
        Me.lblTitreGrilleSamM.TabIndex = 0
        Me.lblTitreGrilleSamM.Text = "Samedi"
        '
        'lblTitreGrilleVenM
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleVenM.Appearance = Appearance6
        Me.lblTitreGrilleVenM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleVenM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleVenM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleVenM.Location = New System.Drawing.Point(8, 144)
        Me.lblTitreGrilleVenM.Name = "lblTitreGrilleVenM"
        Me.lblTitreGrilleVenM.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleVenM.TabIndex = 0
        Me.lblTitreGrilleVenM.Text = "Vendredi"
        '
        'lblTitreGrilleJeuM
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleJeuM.Appearance = Appearance7
        Me.lblTitreGrilleJeuM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleJeuM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleJeuM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleJeuM.Location = New System.Drawing.Point(8, 112)
        Me.lblTitreGrilleJeuM.Name = "lblTitreGrilleJeuM"
        Me.lblTitreGrilleJeuM.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleJeuM.TabIndex = 0
        Me.lblTitreGrilleJeuM.Text = "Jeudi"
        '
        'lblTitreGrilleMerM
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMerM.Appearance = Appearance8
        Me.lblTitreGrilleMerM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMerM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleMerM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMerM.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreGrilleMerM.Name = "lblTitreGrilleMerM"
        Me.lblTitreGrilleMerM.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleMerM.TabIndex = 0
        Me.lblTitreGrilleMerM.Text = "Mercredi"
        '
        'lblTitreGrilleMarM
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMarM.Appearance = Appearance9
        Me.lblTitreGrilleMarM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMarM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleMarM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMarM.Location = New System.Drawing.Point(8, 48)
        Me.lblTitreGrilleMarM.Name = "lblTitreGrilleMarM"
        Me.lblTitreGrilleMarM.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleMarM.TabIndex = 0
        Me.lblTitreGrilleMarM.Text = "Mardi"
        '
        'lblTitreGrilleLunM
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleLunM.Appearance = Appearance10
        Me.lblTitreGrilleLunM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleLunM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleLunM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleLunM.Location = New System.Drawing.Point(8, 16)
        Me.lblTitreGrilleLunM.Name = "lblTitreGrilleLunM"
        Me.lblTitreGrilleLunM.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleLunM.TabIndex = 0
        Me.lblTitreGrilleLunM.Text = "Lundi"
        '
        'tabPageApresMidi
        '
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre20)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre19)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre18)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre17)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre16)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre15)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre14)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitre13AM)
        Me.tabPageApresMidi.Controls.Add(Me.GrilleAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleDimAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleSamAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleVenAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleJeuAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleMerAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleMarAP)
        Me.tabPageApresMidi.Controls.Add(Me.lblTitreGrilleLunAP)
        Me.tabPageApresMidi.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageApresMidi.Name = "tabPageApresMidi"
        Me.tabPageApresMidi.Size = New System.Drawing.Size(615, 238)
        '
        'lblTitre20
        '
        Me.lblTitre20.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre20.Location = New System.Drawing.Point(568, 0)
        Me.lblTitre20.Name = "lblTitre20"
        Me.lblTitre20.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre20.TabIndex = 0
        Me.lblTitre20.Text = "20h"
        '
        'lblTitre19
        '
        Me.lblTitre19.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre19.Location = New System.Drawing.Point(498, 0)
        Me.lblTitre19.Name = "lblTitre19"
        Me.lblTitre19.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre19.TabIndex = 0
        Me.lblTitre19.Text = "19h"
        '
        'lblTitre18
        '
        Me.lblTitre18.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre18.Location = New System.Drawing.Point(426, 0)
        Me.lblTitre18.Name = "lblTitre18"
        Me.lblTitre18.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre18.TabIndex = 0
        Me.lblTitre18.Text = "18h"
        '
        'lblTitre17
        '
        Me.lblTitre17.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre17.Location = New System.Drawing.Point(353, 0)
        Me.lblTitre17.Name = "lblTitre17"
        Me.lblTitre17.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre17.TabIndex = 0
        Me.lblTitre17.Text = "17h"
        '
        'lblTitre16
        '
        Me.lblTitre16.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre16.Location = New System.Drawing.Point(278, 0)
        Me.lblTitre16.Name = "lblTitre16"
        Me.lblTitre16.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre16.TabIndex = 0
        Me.lblTitre16.Text = "16h"
        '
        'lblTitre15
        '
        Me.lblTitre15.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre15.Location = New System.Drawing.Point(206, 0)
        Me.lblTitre15.Name = "lblTitre15"
        Me.lblTitre15.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre15.TabIndex = 0
        Me.lblTitre15.Text = "15h"
        '
        'lblTitre14
        '
        Me.lblTitre14.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre14.Location = New System.Drawing.Point(133, 0)
        Me.lblTitre14.Name = "lblTitre14"
        Me.lblTitre14.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre14.TabIndex = 0
        Me.lblTitre14.Text = "14h"
        '
        'lblTitre13AM
        '
        Me.lblTitre13AM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre13AM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre13AM.Location = New System.Drawing.Point(63, 0)
        Me.lblTitre13AM.Name = "lblTitre13AM"
        Me.lblTitre13AM.Size = New System.Drawing.Size(26, 15)
        Me.lblTitre13AM.TabIndex = 0
        Me.lblTitre13AM.Text = "13h"
        '
        'GrilleAP
        '
        Me.GrilleAP.AllowDrop = True
        Me.GrilleAP.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleAP.BackColor = System.Drawing.Color.Transparent
        Me.GrilleAP.BeginTime = "13:00"
        Me.GrilleAP.BoutonVisible = True
        Me.GrilleAP.Location = New System.Drawing.Point(72, 16)
        Me.GrilleAP.Name = "GrilleAP"
        Me.GrilleAP.NbJours = 7
        Me.GrilleAP.NbMinuteSection = 5
        Me.GrilleAP.NbSections = 84
        Me.GrilleAP.Regroupements = 12
        Me.GrilleAP.Size = New System.Drawing.Size(535, 216)
        Me.GrilleAP.SpaceGroup = 2
        Me.GrilleAP.SpaceJour = 9
        Me.GrilleAP.TabIndex = 1
        Me.GrilleAP.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleAP.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleDimAP
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleDimAP.Appearance = Appearance11
        Me.lblTitreGrilleDimAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleDimAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleDimAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleDimAP.Location = New System.Drawing.Point(8, 208)
        Me.lblTitreGrilleDimAP.Name = "lblTitreGrilleDimAP"
        Me.lblTitreGrilleDimAP.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreGrilleDimAP.TabIndex = 0
        Me.lblTitreGrilleDimAP.Text = "Dimanche"
        '
        'lblTitreGrilleSamAP
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSamAP.Appearance = Appearance12
        Me.lblTitreGrilleSamAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSamAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleSamAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSamAP.Location = New System.Drawing.Point(8, 176)
        Me.lblTitreGrilleSamAP.Name = "lblTitreGrilleSamAP"
        Me.lblTitreGrilleSamAP.Size = New System.Drawing.Size(48, 18)
        Me.lblTitreGrilleSamAP.TabIndex = 0
        Me.lblTitreGrilleSamAP.Text = "Samedi"
        '
        'lblTitreGrilleVenAP
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleVenAP.Appearance = Appearance13
        Me.lblTitreGrilleVenAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleVenAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleVenAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleVenAP.Location = New System.Drawing.Point(8, 144)
        Me.lblTitreGrilleVenAP.Name = "lblTitreGrilleVenAP"
        Me.lblTitreGrilleVenAP.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleVenAP.TabIndex = 0
        Me.lblTitreGrilleVenAP.Text = "Vendredi"
        '
        'lblTitreGrilleJeuAP
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleJeuAP.Appearance = Appearance14
        Me.lblTitreGrilleJeuAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleJeuAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleJeuAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleJeuAP.Location = New System.Drawing.Point(8, 112)
        Me.lblTitreGrilleJeuAP.Name = "lblTitreGrilleJeuAP"
        Me.lblTitreGrilleJeuAP.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleJeuAP.TabIndex = 0
        Me.lblTitreGrilleJeuAP.Text = "Jeudi"
        '
        'lblTitreGrilleMerAP
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMerAP.Appearance = Appearance16
        Me.lblTitreGrilleMerAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMerAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleMerAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMerAP.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreGrilleMerAP.Name = "lblTitreGrilleMerAP"
        Me.lblTitreGrilleMerAP.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleMerAP.TabIndex = 0
        Me.lblTitreGrilleMerAP.Text = "Mercredi"
        '
        'lblTitreGrilleMarAP
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMarAP.Appearance = Appearance17
        Me.lblTitreGrilleMarAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMarAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleMarAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMarAP.Location = New System.Drawing.Point(8, 48)
        Me.lblTitreGrilleMarAP.Name = "lblTitreGrilleMarAP"
        Me.lblTitreGrilleMarAP.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleMarAP.TabIndex = 0
        Me.lblTitreGrilleMarAP.Text = "Mardi"
        '
        'lblTitreGrilleLunAP
        '
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleLunAP.Appearance = Appearance23
        Me.lblTitreGrilleLunAP.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleLunAP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleLunAP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleLunAP.Location = New System.Drawing.Point(8, 16)
        Me.lblTitreGrilleLunAP.Name = "lblTitreGrilleLunAP"
        Me.lblTitreGrilleLunAP.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreGrilleLunAP.TabIndex = 0
        Me.lblTitreGrilleLunAP.Text = "Lundi"
        '
        'tabPageHisto
        '
        Me.tabPageHisto.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHisto.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHisto.Controls.Add(Me.grpSelectHisto)
        Me.tabPageHisto.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHisto.Controls.Add(Me.grdHistoRetard)
        Me.tabPageHisto.Controls.Add(Me.grpTypeHisto)
        Me.tabPageHisto.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHisto.Name = "tabPageHisto"
        Me.tabPageHisto.Size = New System.Drawing.Size(988, 543)
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(14, 184)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdHistoAppliquer.TabIndex = 4
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(15, 54)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(178, 113)
        Me.grpPeriodeHisto.TabIndex = 1
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(9, 20)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Carre
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'grpSelectHisto
        '
        Me.grpSelectHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectHisto.Controls.Add(Me.filterHistorique)
        Me.grpSelectHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectHisto.Location = New System.Drawing.Point(502, 62)
        Me.grpSelectHisto.Name = "grpSelectHisto"
        Me.grpSelectHisto.Size = New System.Drawing.Size(221, 105)
        Me.grpSelectHisto.TabIndex = 3
        Me.grpSelectHisto.TabStop = False
        Me.grpSelectHisto.Text = "Sélection"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.Aucun
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.Detail = False
        Me.filterHistorique.Etab_Id = 0
        Me.filterHistorique.FicheBloque = False
        Me.filterHistorique.FicheCache = False
        Me.filterHistorique.FicheSupprime = False
        Me.filterHistorique.Fichier = Nothing
        Me.filterHistorique.FiltreFicheBloque = False
        Me.filterHistorique.FiltreFicheCache = False
        Me.filterHistorique.FiltreFicheSupprime = False
        Me.filterHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHistorique.Location = New System.Drawing.Point(35, 40)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(156, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(282, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des retards"
        '
        'grdHistoRetard
        '
        Me.grdHistoRetard.ActiveCell = Nothing
        Me.grdHistoRetard.ActiveRow = Nothing
        Me.grdHistoRetard.AfficheAjoutPanier = False
        Me.grdHistoRetard.AfficheAucuneDonnee = True
        Me.grdHistoRetard.AfficheExpand = False
        Me.grdHistoRetard.AfficheExportExcel = False
        Me.grdHistoRetard.AfficheExportMail = False
        Me.grdHistoRetard.AfficheImprimer = True
        Me.grdHistoRetard.AfficheLigneActive = False
        Me.grdHistoRetard.AfficheNbLigne = True
        Me.grdHistoRetard.AfficheNbSelect = False
        Me.grdHistoRetard.AfficheRecherche = False
        Me.grdHistoRetard.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHistoRetard.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHistoRetard.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoRetard.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoRetard.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHistoRetard.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHistoRetard.ColonneSelect = Nothing
        Me.grdHistoRetard.ColToSearch = Nothing
        Me.grdHistoRetard.ColumnsSortedByValue = CType(resources.GetObject("grdHistoRetard.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoRetard.CreationFilter = Nothing
        Me.grdHistoRetard.DataErrorCellAppearance = Appearance19
        Me.grdHistoRetard.DataSource = Nothing
        Me.grdHistoRetard.DefaultRowHeight = -1
        Me.grdHistoRetard.ExpandDetail = True
        Me.grdHistoRetard.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHistoRetard.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHistoRetard.LigneActive = 0
        Me.grdHistoRetard.Location = New System.Drawing.Point(15, 191)
        Me.grdHistoRetard.MarqueeText = ""
        Me.grdHistoRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdHistoRetard.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Selection
        Me.grdHistoRetard.Name = "grdHistoRetard"
        Me.grdHistoRetard.NbSelect = 0
        Me.grdHistoRetard.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoRetard.RowSelectorWidth = 0
        Me.grdHistoRetard.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHistoRetard.RowSpacingBefore = -1
        Me.grdHistoRetard.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoRetard.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHistoRetard.Size = New System.Drawing.Size(708, 342)
        Me.grdHistoRetard.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoRetard.TabIndex = 5
        Me.grdHistoRetard.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoRetard.ToolTipText = ""
        Me.grdHistoRetard.UnSelectRow = True
        Me.grdHistoRetard.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpTypeHisto
        '
        Me.grpTypeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpTypeHisto.Controls.Add(Me.cptNbRetardHisto)
        Me.grpTypeHisto.Controls.Add(Me.lblTitreNbRetardHisto)
        Me.grpTypeHisto.Controls.Add(Me.optTypeHisto)
        Me.grpTypeHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpTypeHisto.Location = New System.Drawing.Point(214, 62)
        Me.grpTypeHisto.Name = "grpTypeHisto"
        Me.grpTypeHisto.Size = New System.Drawing.Size(271, 105)
        Me.grpTypeHisto.TabIndex = 2
        Me.grpTypeHisto.TabStop = False
        Me.grpTypeHisto.Text = "Type de retards"
        '
        'cptNbRetardHisto
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance20.FontData.Name = "Verdana"
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptNbRetardHisto.Appearance = Appearance20
        Me.cptNbRetardHisto.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.cptNbRetardHisto.Location = New System.Drawing.Point(162, 69)
        Me.cptNbRetardHisto.MaskInput = "nnn"
        Me.cptNbRetardHisto.MaxValue = 100
        Me.cptNbRetardHisto.MinValue = 1
        Me.cptNbRetardHisto.Name = "cptNbRetardHisto"
        Me.cptNbRetardHisto.NullText = "0"
        Me.cptNbRetardHisto.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptNbRetardHisto.Size = New System.Drawing.Size(45, 22)
        Me.cptNbRetardHisto.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptNbRetardHisto.TabIndex = 2
        Me.cptNbRetardHisto.Value = 1
        '
        'lblTitreNbRetardHisto
        '
        Me.lblTitreNbRetardHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNbRetardHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbRetardHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbRetardHisto.Location = New System.Drawing.Point(213, 75)
        Me.lblTitreNbRetardHisto.Name = "lblTitreNbRetardHisto"
        Me.lblTitreNbRetardHisto.Size = New System.Drawing.Size(27, 16)
        Me.lblTitreNbRetardHisto.TabIndex = 0
        Me.lblTitreNbRetardHisto.Text = "fois"
        '
        'optTypeHisto
        '
        Me.optTypeHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTypeHisto.CheckedIndex = 0
        optTypeEditionValueListItem.DataValue = "0"
        optTypeEditionValueListItem.DisplayText = "Tous les retards"
        optTypeEditionValueListItem1.DataValue = "1"
        optTypeEditionValueListItem1.DisplayText = "Retards non acquittés"
        optTypeEditionValueListItem2.DataValue = "2"
        optTypeEditionValueListItem2.DisplayText = "En retard au moins"
        Me.optTypeHisto.Items.AddRange(New Infragistics.Win.ValueListItem() {optTypeEditionValueListItem, optTypeEditionValueListItem1, optTypeEditionValueListItem2})
        Me.optTypeHisto.ItemSpacingVertical = 6
        Me.optTypeHisto.Location = New System.Drawing.Point(22, 27)
        Me.optTypeHisto.Name = "optTypeHisto"
        Me.optTypeHisto.Size = New System.Drawing.Size(150, 63)
        Me.optTypeHisto.TabIndex = 1
        Me.optTypeHisto.Text = "Tous les retards"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.grpEditionPeriode)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.grpImprimante)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'grpEditionPeriode
        '
        Me.grpEditionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPeriode.Controls.Add(Me.tsPeriodeEdition)
        Me.grpEditionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEditionPeriode.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpEditionPeriode.Location = New System.Drawing.Point(15, 49)
        Me.grpEditionPeriode.Name = "grpEditionPeriode"
        Me.grpEditionPeriode.Size = New System.Drawing.Size(178, 113)
        Me.grpEditionPeriode.TabIndex = 1
        Me.grpEditionPeriode.TabStop = False
        Me.grpEditionPeriode.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(9, 20)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Carre
        Me.tsPeriodeEdition.TabIndex = 1
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.cboAcquitte)
        Me.grpEdition.Controls.Add(Me.lblAcquitte)
        Me.grpEdition.Controls.Add(Me.triRetard)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Controls.Add(Me.filterRetard)
        Me.grpEdition.Location = New System.Drawing.Point(14, 178)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(658, 105)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'cboAcquitte
        '
        Me.cboAcquitte.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        optTypeEditionValueListItem3.DataValue = "Acquitte"
        optTypeEditionValueListItem3.DisplayText = "Acquittés"
        optTypeEditionValueListItem4.DataValue = "NonAcquitte"
        optTypeEditionValueListItem4.DisplayText = "Non acquittés"
        optTypeEditionValueListItem5.DataValue = "Tous"
        optTypeEditionValueListItem5.DisplayText = "Tous"
        Me.cboAcquitte.Items.AddRange(New Infragistics.Win.ValueListItem() {optTypeEditionValueListItem3, optTypeEditionValueListItem4, optTypeEditionValueListItem5})
        Me.cboAcquitte.Location = New System.Drawing.Point(513, 36)
        Me.cboAcquitte.Name = "cboAcquitte"
        Me.cboAcquitte.Size = New System.Drawing.Size(105, 22)
        Me.cboAcquitte.TabIndex = 4
        '
        'lblAcquitte
        '
        Me.lblAcquitte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAcquitte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAcquitte.Location = New System.Drawing.Point(513, 20)
        Me.lblAcquitte.Name = "lblAcquitte"
        Me.lblAcquitte.Size = New System.Drawing.Size(105, 18)
        Me.lblAcquitte.TabIndex = 0
        Me.lblAcquitte.Text = "Acquittement"
        '
        'triRetard
        '
        Me.triRetard.BackColor = System.Drawing.Color.Transparent
        Me.triRetard.DataValue = Nothing
        Me.triRetard.DisplayText = ""
        Me.triRetard.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRetard.Location = New System.Drawing.Point(169, 34)
        Me.triRetard.Name = "triRetard"
        Me.triRetard.Ordre = VELRELIA.Global.OrdreTri.Alphabetique
        Me.triRetard.Size = New System.Drawing.Size(153, 24)
        Me.triRetard.TabIndex = 2
        Me.triRetard.ValueList = ValueList1
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEdition.CheckedIndex = 0
        optEditionValueListItem.DataValue = "Retard"
        optEditionValueListItem.DisplayText = "Liste des retards"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {optEditionValueListItem})
        Me.optEdition.ItemSpacingVertical = 17
        Me.optEdition.Location = New System.Drawing.Point(14, 26)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(216, 79)
        Me.optEdition.TabIndex = 1
        Me.optEdition.Text = "Liste des retards"
        '
        'filterRetard
        '
        Me.filterRetard.Appli = VELRELIA.Global.Appli.Aucun
        Me.filterRetard.BackColor = System.Drawing.Color.Transparent
        Me.filterRetard.Checked = False
        Me.filterRetard.Detail = True
        Me.filterRetard.Etab_Id = 0
        Me.filterRetard.FicheBloque = False
        Me.filterRetard.FicheCache = False
        Me.filterRetard.FicheSupprime = False
        Me.filterRetard.Fichier = Nothing
        Me.filterRetard.FiltreFicheBloque = False
        Me.filterRetard.FiltreFicheCache = False
        Me.filterRetard.FiltreFicheSupprime = False
        Me.filterRetard.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRetard.Location = New System.Drawing.Point(343, 34)
        Me.filterRetard.Name = "filterRetard"
        Me.filterRetard.Size = New System.Drawing.Size(152, 25)
        Me.filterRetard.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterRetard.TabIndex = 3
        Me.filterRetard.WhereValue = ""
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboEditionImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdEditionImprimer)
        Me.grpImprimante.Location = New System.Drawing.Point(14, 308)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(369, 66)
        Me.grpImprimante.TabIndex = 3
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Imprimante"
        '
        'cboEditionImprimante
        '
        Me.cboEditionImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionImprimante.Name = "cboEditionImprimante"
        Me.cboEditionImprimante.PrinterName = ""
        Me.cboEditionImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboEditionImprimante.TabIndex = 1
        '
        'cmdEditionImprimer
        '
        Me.cmdEditionImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(260, 20)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionImprimer.TabIndex = 2
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(398, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées aux retards"
        '
        'tabPageGrille
        '
        Me.tabPageGrille.Controls.Add(Me.cmdSaisieRapide)
        Me.tabPageGrille.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageGrille.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageGrille.Controls.Add(Me.BoutonsGrille)
        Me.tabPageGrille.Controls.Add(Me.lblTitreGrille)
        Me.tabPageGrille.Controls.Add(Me.tabGrille)
        Me.tabPageGrille.Controls.Add(Me.grdGrille)
        Me.tabPageGrille.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageGrille.Name = "tabPageGrille"
        Me.tabPageGrille.Size = New System.Drawing.Size(988, 543)
        '
        'cmdSaisieRapide
        '
        Appearance5.FontData.Name = "Verdana"
        Appearance5.FontData.SizeInPoints = 8.0!
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdSaisieRapide.Appearance = Appearance5
        Me.cmdSaisieRapide.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdSaisieRapide.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdSaisieRapide.Location = New System.Drawing.Point(737, 155)
        Me.cmdSaisieRapide.Name = "cmdSaisieRapide"
        Me.cmdSaisieRapide.Size = New System.Drawing.Size(78, 39)
        Me.cmdSaisieRapide.TabIndex = 4
        Me.cmdSaisieRapide.Text = "Saisie rapide"
        '
        'UltraPictureBox1
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance21
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(754, 366)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 14
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(737, 378)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(222, 158)
        Me.UltraGroupBox1.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.GreenYellow
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.IndianRed
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(18, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(201, 42)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Pour affecter une grille de retard à une division :                     Menu Fichi" & _
            "er/Divisions"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(42, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(174, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Période de retard autorisé"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(42, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(162, 28)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Période de retard refusé (considéré absent)"
        '
        'BoutonsGrille
        '
        Me.BoutonsGrille.Ajout = True
        Me.BoutonsGrille.AjoutEnabled = True
        Me.BoutonsGrille.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGrille.Cancel = False
        Me.BoutonsGrille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGrille.Location = New System.Drawing.Point(737, 37)
        Me.BoutonsGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsGrille.Modification = True
        Me.BoutonsGrille.ModificationEnabled = True
        Me.BoutonsGrille.Name = "BoutonsGrille"
        Me.BoutonsGrille.Size = New System.Drawing.Size(78, 98)
        Me.BoutonsGrille.Suppression = True
        Me.BoutonsGrille.SuppressionEnabled = True
        Me.BoutonsGrille.TabIndex = 2
        Me.BoutonsGrille.TextAjouter = "Ajouter"
        Me.BoutonsGrille.TextAnnuler = "Annuler"
        Me.BoutonsGrille.TextModifier = "Modifier"
        Me.BoutonsGrille.TextSupprimer = "Supprimer"
        '
        'lblTitreGrille
        '
        Me.lblTitreGrille.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreGrille.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreGrille.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreGrille.Name = "lblTitreGrille"
        Me.lblTitreGrille.Size = New System.Drawing.Size(272, 24)
        Me.lblTitreGrille.TabIndex = 0
        Me.lblTitreGrille.Text = "Grilles des retards"
        '
        'tabGrille
        '
        Me.tabGrille.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance22.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance22.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabGrille.ClientAreaAppearance = Appearance22
        Me.tabGrille.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabGrille.Controls.Add(Me.tabPageMatin)
        Me.tabGrille.Controls.Add(Me.tabPageApresMidi)
        Me.tabGrille.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-6)
        Me.tabGrille.Location = New System.Drawing.Point(40, 87)
        Me.tabGrille.MinTabWidth = 120
        Me.tabGrille.Name = "tabGrille"
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance1.FontData.BoldAsString = "True"
        Me.tabGrille.SelectedTabAppearance = Appearance1
        Me.tabGrille.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabGrille.Size = New System.Drawing.Size(619, 261)
        Me.tabGrille.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.OutlookGroup
        Me.tabGrille.TabIndex = 3
        UltraTab2.TabPage = Me.tabPageMatin
        UltraTab2.Text = "Matin"
        UltraTab1.TabPage = Me.tabPageApresMidi
        UltraTab1.Text = "Après Midi"
        Me.tabGrille.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1})
        Me.tabGrille.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(615, 238)
        '
        'grdGrille
        '
        Me.grdGrille.ActiveCell = Nothing
        Me.grdGrille.ActiveRow = Nothing
        Me.grdGrille.AfficheAjoutPanier = False
        Me.grdGrille.AfficheAucuneDonnee = False
        Me.grdGrille.AfficheExpand = False
        Me.grdGrille.AfficheExportExcel = False
        Me.grdGrille.AfficheExportMail = False
        Me.grdGrille.AfficheImprimer = True
        Me.grdGrille.AfficheLigneActive = False
        Me.grdGrille.AfficheNbLigne = True
        Me.grdGrille.AfficheNbSelect = False
        Me.grdGrille.AfficheRecherche = False
        Me.grdGrille.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdGrille.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdGrille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdGrille.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdGrille.BackColor = System.Drawing.SystemColors.Control
        Me.grdGrille.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdGrille.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdGrille.ColonneSelect = Nothing
        Me.grdGrille.ColToSearch = Nothing
        Me.grdGrille.ColumnsSortedByValue = CType(resources.GetObject("grdGrille.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGrille.CreationFilter = Nothing
        Me.grdGrille.DataErrorCellAppearance = Appearance25
        Me.grdGrille.DataSource = Nothing
        Me.grdGrille.DefaultRowHeight = -1
        Me.grdGrille.ExpandDetail = True
        Me.grdGrille.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGrille.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdGrille.LigneActive = 0
        Me.grdGrille.Location = New System.Drawing.Point(15, 45)
        Me.grdGrille.MarqueeText = ""
        Me.grdGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdGrille.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Detail
        Me.grdGrille.Name = "grdGrille"
        Me.grdGrille.NbSelect = 0
        Me.grdGrille.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGrille.RowSelectorWidth = 0
        Me.grdGrille.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdGrille.RowSpacingBefore = -1
        Me.grdGrille.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGrille.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdGrille.Size = New System.Drawing.Size(712, 491)
        Me.grdGrille.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGrille.TabIndex = 1
        Me.grdGrille.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGrille.ToolTipText = ""
        Me.grdGrille.UnSelectRow = True
        Me.grdGrille.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.cmdAppliquerConfig)
        Me.tabPageConfig.Controls.Add(Me.BoutonsConfig)
        Me.tabPageConfig.Controls.Add(Me.grdConfig)
        Me.tabPageConfig.Controls.Add(Me.lblTitreConfig)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(988, 543)
        '
        'cmdAppliquerConfig
        '
        Me.cmdAppliquerConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAppliquerConfig.Location = New System.Drawing.Point(737, 155)
        Me.cmdAppliquerConfig.Name = "cmdAppliquerConfig"
        Me.cmdAppliquerConfig.Size = New System.Drawing.Size(78, 39)
        Me.cmdAppliquerConfig.TabIndex = 3
        Me.cmdAppliquerConfig.Text = "Appliquer message"
        '
        'BoutonsConfig
        '
        Me.BoutonsConfig.Ajout = True
        Me.BoutonsConfig.AjoutEnabled = True
        Me.BoutonsConfig.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfig.Cancel = False
        Me.BoutonsConfig.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfig.Location = New System.Drawing.Point(737, 37)
        Me.BoutonsConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsConfig.Modification = True
        Me.BoutonsConfig.ModificationEnabled = True
        Me.BoutonsConfig.Name = "BoutonsConfig"
        Me.BoutonsConfig.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsConfig.Suppression = True
        Me.BoutonsConfig.SuppressionEnabled = True
        Me.BoutonsConfig.TabIndex = 2
        Me.BoutonsConfig.TextAjouter = "Ajouter"
        Me.BoutonsConfig.TextAnnuler = "Annuler"
        Me.BoutonsConfig.TextModifier = "Modifier"
        Me.BoutonsConfig.TextSupprimer = "Supprimer"
        '
        'grdConfig
        '
        Me.grdConfig.ActiveCell = Nothing
        Me.grdConfig.ActiveRow = Nothing
        Me.grdConfig.AfficheAjoutPanier = False
        Me.grdConfig.AfficheAucuneDonnee = False
        Me.grdConfig.AfficheExpand = False
        Me.grdConfig.AfficheExportExcel = False
        Me.grdConfig.AfficheExportMail = False
        Me.grdConfig.AfficheImprimer = True
        Me.grdConfig.AfficheLigneActive = False
        Me.grdConfig.AfficheNbLigne = True
        Me.grdConfig.AfficheNbSelect = False
        Me.grdConfig.AfficheRecherche = False
        Me.grdConfig.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfig.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdConfig.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfig.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfig.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfig.ColonneSelect = Nothing
        Me.grdConfig.ColToSearch = Nothing
        Me.grdConfig.ColumnsSortedByValue = CType(resources.GetObject("grdConfig.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfig.CreationFilter = Nothing
        Me.grdConfig.DataErrorCellAppearance = Appearance24
        Me.grdConfig.DataSource = Nothing
        Me.grdConfig.DefaultRowHeight = -1
        Me.grdConfig.ExpandDetail = True
        Me.grdConfig.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfig.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfig.LigneActive = 0
        Me.grdConfig.Location = New System.Drawing.Point(15, 45)
        Me.grdConfig.MarqueeText = ""
        Me.grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdConfig.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Selection
        Me.grdConfig.Name = "grdConfig"
        Me.grdConfig.NbSelect = 0
        Me.grdConfig.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdConfig.RowSelectorWidth = 0
        Me.grdConfig.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfig.RowSpacingBefore = -1
        Me.grdConfig.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfig.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfig.Size = New System.Drawing.Size(712, 484)
        Me.grdConfig.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdConfig.TabIndex = 1
        Me.grdConfig.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfig.ToolTipText = ""
        Me.grdConfig.UnSelectRow = True
        Me.grdConfig.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreConfig
        '
        Me.lblTitreConfig.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreConfig.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfig.Name = "lblTitreConfig"
        Me.lblTitreConfig.Size = New System.Drawing.Size(479, 24)
        Me.lblTitreConfig.TabIndex = 0
        Me.lblTitreConfig.Text = "Configuration des messages pour les retards"
        '
        'tabRetard
        '
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Me.tabRetard.Appearance = Appearance15
        Me.tabRetard.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabRetard.ClientAreaAppearance = Appearance18
        Me.tabRetard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabRetard.Controls.Add(Me.tabPageHisto)
        Me.tabRetard.Controls.Add(Me.tabPageGrille)
        Me.tabRetard.Controls.Add(Me.tabPageConfig)
        Me.tabRetard.Controls.Add(Me.tabPageEdition)
        Me.tabRetard.Controls.Add(Me.tabPageMotif)
        Me.tabRetard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabRetard.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabRetard.Location = New System.Drawing.Point(0, 0)
        Me.tabRetard.MinTabWidth = 120
        Me.tabRetard.Name = "tabRetard"
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.Name = "Trebuchet MS"
        Appearance2.FontData.SizeInPoints = 10.0!
        Me.tabRetard.SelectedTabAppearance = Appearance2
        Me.tabRetard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabRetard.Size = New System.Drawing.Size(992, 579)
        Me.tabRetard.TabIndex = 1
        UltraTab6.Key = "Historique"
        UltraTab6.TabPage = Me.tabPageHisto
        UltraTab6.Text = "Historique"
        UltraTab7.Key = "Edition"
        UltraTab7.TabPage = Me.tabPageEdition
        UltraTab7.Text = "Editions"
        UltraTab8.Key = "Grille"
        UltraTab8.TabPage = Me.tabPageGrille
        UltraTab8.Text = "Grille des retards"
        UltraTab9.Key = "Configuration"
        UltraTab9.TabPage = Me.tabPageConfig
        UltraTab9.Text = "Messages"
        UltraTab10.Key = "Motif"
        UltraTab10.TabPage = Me.tabPageMotif
        UltraTab10.Text = "Motifs de retard"
        Me.tabRetard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10})
        Me.tabRetard.TabSize = New System.Drawing.Size(0, 30)
        Me.tabRetard.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 543)
        '
        'tabPageMotif
        '
        Me.tabPageMotif.Controls.Add(Me.lblTitreMotif)
        Me.tabPageMotif.Controls.Add(Me.BoutonsRetardMotif)
        Me.tabPageMotif.Controls.Add(Me.grdRetardMotif)
        Me.tabPageMotif.Location = New System.Drawing.Point(2, 34)
        Me.tabPageMotif.Name = "tabPageMotif"
        Me.tabPageMotif.Size = New System.Drawing.Size(988, 543)
        '
        'BoutonsRetardMotif
        '
        Me.BoutonsRetardMotif.Ajout = True
        Me.BoutonsRetardMotif.AjoutEnabled = True
        Me.BoutonsRetardMotif.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsRetardMotif.Cancel = False
        Me.BoutonsRetardMotif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsRetardMotif.Location = New System.Drawing.Point(561, 38)
        Me.BoutonsRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsRetardMotif.Modification = True
        Me.BoutonsRetardMotif.ModificationEnabled = True
        Me.BoutonsRetardMotif.Name = "BoutonsRetardMotif"
        Me.BoutonsRetardMotif.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsRetardMotif.Suppression = True
        Me.BoutonsRetardMotif.SuppressionEnabled = True
        Me.BoutonsRetardMotif.TabIndex = 4
        Me.BoutonsRetardMotif.TextAjouter = "Ajouter"
        Me.BoutonsRetardMotif.TextAnnuler = "Annuler"
        Me.BoutonsRetardMotif.TextModifier = "Modifier"
        Me.BoutonsRetardMotif.TextSupprimer = "Supprimer"
        '
        'grdRetardMotif
        '
        Me.grdRetardMotif.ActiveCell = Nothing
        Me.grdRetardMotif.ActiveRow = Nothing
        Me.grdRetardMotif.AfficheAjoutPanier = False
        Me.grdRetardMotif.AfficheAucuneDonnee = False
        Me.grdRetardMotif.AfficheExpand = False
        Me.grdRetardMotif.AfficheExportExcel = False
        Me.grdRetardMotif.AfficheExportMail = False
        Me.grdRetardMotif.AfficheImprimer = True
        Me.grdRetardMotif.AfficheLigneActive = False
        Me.grdRetardMotif.AfficheNbLigne = True
        Me.grdRetardMotif.AfficheNbSelect = False
        Me.grdRetardMotif.AfficheRecherche = False
        Me.grdRetardMotif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdRetardMotif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdRetardMotif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRetardMotif.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRetardMotif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdRetardMotif.ColonneSelect = Nothing
        Me.grdRetardMotif.ColToSearch = Nothing
        Me.grdRetardMotif.ColumnsSortedByValue = CType(resources.GetObject("grdRetardMotif.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRetardMotif.CreationFilter = Nothing
        Me.grdRetardMotif.DataErrorCellAppearance = Appearance26
        Me.grdRetardMotif.DataSource = Nothing
        Me.grdRetardMotif.DefaultRowHeight = -1
        Me.grdRetardMotif.ExpandDetail = True
        Me.grdRetardMotif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdRetardMotif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdRetardMotif.LigneActive = 0
        Me.grdRetardMotif.Location = New System.Drawing.Point(15, 45)
        Me.grdRetardMotif.MarqueeText = ""
        Me.grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdRetardMotif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Selection
        Me.grdRetardMotif.Name = "grdRetardMotif"
        Me.grdRetardMotif.NbSelect = 0
        Me.grdRetardMotif.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRetardMotif.RowSelectorWidth = 0
        Me.grdRetardMotif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdRetardMotif.RowSpacingBefore = -1
        Me.grdRetardMotif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRetardMotif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdRetardMotif.Size = New System.Drawing.Size(535, 484)
        Me.grdRetardMotif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRetardMotif.TabIndex = 3
        Me.grdRetardMotif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRetardMotif.ToolTipText = ""
        Me.grdRetardMotif.UnSelectRow = True
        Me.grdRetardMotif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreMotif
        '
        Me.lblTitreMotif.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMotif.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreMotif.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMotif.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreMotif.Name = "lblTitreMotif"
        Me.lblTitreMotif.Size = New System.Drawing.Size(479, 24)
        Me.lblTitreMotif.TabIndex = 5
        Me.lblTitreMotif.Text = "Configuration des motifs de retard"
        '
        'frmRetard
        '
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmRetard"
        Me.Text = "Gestion des Retards"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageMatin.ResumeLayout(False)
        Me.tabPageApresMidi.ResumeLayout(False)
        Me.tabPageHisto.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectHisto.ResumeLayout(False)
        Me.grpTypeHisto.ResumeLayout(False)
        Me.grpTypeHisto.PerformLayout()
        CType(Me.cptNbRetardHisto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTypeHisto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEditionPeriode.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.cboAcquitte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimante.ResumeLayout(False)
        Me.tabPageGrille.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.tabGrille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGrille.ResumeLayout(False)
        Me.tabPageConfig.ResumeLayout(False)
        CType(Me.tabRetard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRetard.ResumeLayout(False)
        Me.tabPageMotif.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
