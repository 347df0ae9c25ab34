Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.DateTime
Imports VELRELIA.DataClass
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Affichage
Imports Infragistics.Win
Imports VELRELIA.Edition

Partial Public Class frmReserv
    Inherits FormTS

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReserv))
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList9 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList10 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList12 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList11 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList15 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList14 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList13 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageElv = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkElvAutoriseReservSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkElvArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkElvFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkElvDebitSurReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkElvAutoriseReservNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkElvAutoriseReservMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabPageCom = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkComAutoriseReservSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComDebitSurReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComAutoriseReservNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComAutoriseReservMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabPageStg = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkStgAutoriseReservSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStgArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStgFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStgDebitSurReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStgAutoriseReservNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStgAutoriseReservMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdReservationMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpHistoPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpHistoSelection = New System.Windows.Forms.GroupBox
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoReserv = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHistorique = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.triTentativesReservations = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterTentativesReservations = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdEditionImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.triSyntheseParBorne = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.filterSyntheseParBorne = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterReservationsRepas = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterConvivesDebitesPenalises = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triReservationsRepas = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triConvivesDebitesPenalises = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterRepasPrisNonReserves = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triRepasPrisNonReserves = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triDebitsRepasReservesNonConsommes = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterDebitsRepasReservesNonConsommes = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triRepasReservesNonConsommes = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterRepasReservesNonConsommes = New VELRELIA.ControlsActif.TS_Filtrer
        Me.optEditionReserv = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpEditionPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.lblTitreRepasEdition = New Infragistics.Win.Misc.UltraLabel
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreEdition = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEnCours = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreNbDispense = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbDispense = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabEnCours = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreEnCours = New System.Windows.Forms.Label
        Me.grdReservationEnCours = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdSaisieRapide = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.lnkConfigEtab = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkConfig_Save_Tentative = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.BoutonsReserv = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grpRepas = New System.Windows.Forms.GroupBox
        Me.chkConfig_Active_Pdj = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfig_Active_Gout = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfig_Active_Din = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfig_Active_Coll = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfig_Active_Dej = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabElvComStg = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSharedEleComStg = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grdReserv = New VELRELIA.ControlsLook.TS_Grid
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabReserv = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.tabSharedReserv = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageElv.SuspendLayout()
        Me.tabPageCom.SuspendLayout()
        Me.tabPageStg.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpHistoPeriode.SuspendLayout()
        Me.grpHistoSelection.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.optEditionReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEditionPeriode.SuspendLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEnCours.SuspendLayout()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.grpRepas.SuspendLayout()
        CType(Me.tabElvComStg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabElvComStg.SuspendLayout()
        CType(Me.tabReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReserv.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabReserv)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabReserv, 0)
        '
        'tabPageElv
        '
        Me.tabPageElv.Controls.Add(Me.chkElvAutoriseReservSoldeNeg)
        Me.tabPageElv.Controls.Add(Me.chkElvArg)
        Me.tabPageElv.Controls.Add(Me.chkElvFor)
        Me.tabPageElv.Controls.Add(Me.chkElvDebitSurReserv)
        Me.tabPageElv.Controls.Add(Me.chkElvAutoriseReservNonPrevu)
        Me.tabPageElv.Controls.Add(Me.chkElvAutoriseReservMulti)
        Me.tabPageElv.Location = New System.Drawing.Point(1, 23)
        Me.tabPageElv.Name = "tabPageElv"
        Me.tabPageElv.Size = New System.Drawing.Size(382, 134)
        '
        'chkElvAutoriseReservSoldeNeg
        '
        Appearance1.FontData.BoldAsString = "False"
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvAutoriseReservSoldeNeg.Appearance = Appearance1
        Me.chkElvAutoriseReservSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservSoldeNeg.Location = New System.Drawing.Point(21, 113)
        Me.chkElvAutoriseReservSoldeNeg.Name = "chkElvAutoriseReservSoldeNeg"
        Me.chkElvAutoriseReservSoldeNeg.Size = New System.Drawing.Size(301, 16)
        Me.chkElvAutoriseReservSoldeNeg.TabIndex = 6
        Me.chkElvAutoriseReservSoldeNeg.Text = "Autoriser les réservations sur solde insuffisant"
        '
        'chkElvArg
        '
        Appearance27.FontData.BoldAsString = "False"
        Appearance27.FontData.Name = "Verdana"
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvArg.Appearance = Appearance27
        Me.chkElvArg.BackColor = System.Drawing.Color.Transparent
        Me.chkElvArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvArg.Location = New System.Drawing.Point(21, 11)
        Me.chkElvArg.Name = "chkElvArg"
        Me.chkElvArg.Size = New System.Drawing.Size(301, 16)
        Me.chkElvArg.TabIndex = 1
        Me.chkElvArg.Text = "Activer la réservation pour les modes argent"
        '
        'chkElvFor
        '
        Appearance28.FontData.BoldAsString = "False"
        Appearance28.FontData.Name = "Verdana"
        Appearance28.ForeColor = System.Drawing.Color.Black
        Appearance28.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvFor.Appearance = Appearance28
        Me.chkElvFor.BackColor = System.Drawing.Color.Transparent
        Me.chkElvFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvFor.Location = New System.Drawing.Point(21, 29)
        Me.chkElvFor.Name = "chkElvFor"
        Me.chkElvFor.Size = New System.Drawing.Size(301, 16)
        Me.chkElvFor.TabIndex = 2
        Me.chkElvFor.Text = "Activer la réservation pour les modes forfait"
        '
        'chkElvDebitSurReserv
        '
        Appearance26.FontData.BoldAsString = "False"
        Appearance26.FontData.Name = "Verdana"
        Appearance26.ForeColor = System.Drawing.Color.Black
        Appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvDebitSurReserv.Appearance = Appearance26
        Me.chkElvDebitSurReserv.BackColor = System.Drawing.Color.Transparent
        Me.chkElvDebitSurReserv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvDebitSurReserv.Location = New System.Drawing.Point(21, 47)
        Me.chkElvDebitSurReserv.Name = "chkElvDebitSurReserv"
        Me.chkElvDebitSurReserv.Size = New System.Drawing.Size(301, 16)
        Me.chkElvDebitSurReserv.TabIndex = 3
        Me.chkElvDebitSurReserv.Text = "Débiter lors de la réservation"
        Me.chkElvDebitSurReserv.Visible = False
        '
        'chkElvAutoriseReservNonPrevu
        '
        Appearance2.FontData.BoldAsString = "False"
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvAutoriseReservNonPrevu.Appearance = Appearance2
        Me.chkElvAutoriseReservNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservNonPrevu.Location = New System.Drawing.Point(21, 77)
        Me.chkElvAutoriseReservNonPrevu.Name = "chkElvAutoriseReservNonPrevu"
        Me.chkElvAutoriseReservNonPrevu.Size = New System.Drawing.Size(301, 16)
        Me.chkElvAutoriseReservNonPrevu.TabIndex = 4
        Me.chkElvAutoriseReservNonPrevu.Text = "Autoriser la réservation sur repas non prévu"
        '
        'chkElvAutoriseReservMulti
        '
        Appearance3.FontData.BoldAsString = "False"
        Appearance3.FontData.Name = "Verdana"
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkElvAutoriseReservMulti.Appearance = Appearance3
        Me.chkElvAutoriseReservMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkElvAutoriseReservMulti.Location = New System.Drawing.Point(21, 95)
        Me.chkElvAutoriseReservMulti.Name = "chkElvAutoriseReservMulti"
        Me.chkElvAutoriseReservMulti.Size = New System.Drawing.Size(358, 16)
        Me.chkElvAutoriseReservMulti.TabIndex = 5
        Me.chkElvAutoriseReservMulti.Text = "Autoriser les réservations multiples pour un même repas"
        '
        'tabPageCom
        '
        Me.tabPageCom.Controls.Add(Me.chkComAutoriseReservSoldeNeg)
        Me.tabPageCom.Controls.Add(Me.chkComArg)
        Me.tabPageCom.Controls.Add(Me.chkComFor)
        Me.tabPageCom.Controls.Add(Me.chkComDebitSurReserv)
        Me.tabPageCom.Controls.Add(Me.chkComAutoriseReservNonPrevu)
        Me.tabPageCom.Controls.Add(Me.chkComAutoriseReservMulti)
        Me.tabPageCom.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCom.Name = "tabPageCom"
        Me.tabPageCom.Size = New System.Drawing.Size(382, 134)
        '
        'chkComAutoriseReservSoldeNeg
        '
        Appearance4.FontData.BoldAsString = "False"
        Appearance4.FontData.Name = "Verdana"
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComAutoriseReservSoldeNeg.Appearance = Appearance4
        Me.chkComAutoriseReservSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservSoldeNeg.Location = New System.Drawing.Point(21, 113)
        Me.chkComAutoriseReservSoldeNeg.Name = "chkComAutoriseReservSoldeNeg"
        Me.chkComAutoriseReservSoldeNeg.Size = New System.Drawing.Size(303, 16)
        Me.chkComAutoriseReservSoldeNeg.TabIndex = 6
        Me.chkComAutoriseReservSoldeNeg.Text = "Autoriser les réservations sur solde insuffisant"
        '
        'chkComArg
        '
        Appearance5.FontData.BoldAsString = "False"
        Appearance5.FontData.Name = "Verdana"
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComArg.Appearance = Appearance5
        Me.chkComArg.BackColor = System.Drawing.Color.Transparent
        Me.chkComArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComArg.Location = New System.Drawing.Point(21, 11)
        Me.chkComArg.Name = "chkComArg"
        Me.chkComArg.Size = New System.Drawing.Size(303, 16)
        Me.chkComArg.TabIndex = 1
        Me.chkComArg.Text = "Activer la réservation pour les modes argent"
        '
        'chkComFor
        '
        Appearance24.FontData.BoldAsString = "False"
        Appearance24.FontData.Name = "Verdana"
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComFor.Appearance = Appearance24
        Me.chkComFor.BackColor = System.Drawing.Color.Transparent
        Me.chkComFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComFor.Location = New System.Drawing.Point(21, 29)
        Me.chkComFor.Name = "chkComFor"
        Me.chkComFor.Size = New System.Drawing.Size(303, 16)
        Me.chkComFor.TabIndex = 2
        Me.chkComFor.Text = "Activer la réservation pour les modes forfait"
        '
        'chkComDebitSurReserv
        '
        Appearance6.FontData.BoldAsString = "False"
        Appearance6.FontData.Name = "Verdana"
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComDebitSurReserv.Appearance = Appearance6
        Me.chkComDebitSurReserv.BackColor = System.Drawing.Color.Transparent
        Me.chkComDebitSurReserv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComDebitSurReserv.Location = New System.Drawing.Point(21, 47)
        Me.chkComDebitSurReserv.Name = "chkComDebitSurReserv"
        Me.chkComDebitSurReserv.Size = New System.Drawing.Size(303, 16)
        Me.chkComDebitSurReserv.TabIndex = 3
        Me.chkComDebitSurReserv.Text = "Débiter lors de la réservation"
        Me.chkComDebitSurReserv.Visible = False
        '
        'chkComAutoriseReservNonPrevu
        '
        Appearance7.FontData.BoldAsString = "False"
        Appearance7.FontData.Name = "Verdana"
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComAutoriseReservNonPrevu.Appearance = Appearance7
        Me.chkComAutoriseReservNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservNonPrevu.Location = New System.Drawing.Point(21, 77)
        Me.chkComAutoriseReservNonPrevu.Name = "chkComAutoriseReservNonPrevu"
        Me.chkComAutoriseReservNonPrevu.Size = New System.Drawing.Size(303, 16)
        Me.chkComAutoriseReservNonPrevu.TabIndex = 4
        Me.chkComAutoriseReservNonPrevu.Text = "Autoriser la réservation sur repas non prévu"
        '
        'chkComAutoriseReservMulti
        '
        Appearance8.FontData.BoldAsString = "False"
        Appearance8.FontData.Name = "Verdana"
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkComAutoriseReservMulti.Appearance = Appearance8
        Me.chkComAutoriseReservMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkComAutoriseReservMulti.Location = New System.Drawing.Point(21, 95)
        Me.chkComAutoriseReservMulti.Name = "chkComAutoriseReservMulti"
        Me.chkComAutoriseReservMulti.Size = New System.Drawing.Size(358, 16)
        Me.chkComAutoriseReservMulti.TabIndex = 5
        Me.chkComAutoriseReservMulti.Text = "Autoriser les réservations multiples pour un même repas"
        '
        'tabPageStg
        '
        Me.tabPageStg.Controls.Add(Me.chkStgAutoriseReservSoldeNeg)
        Me.tabPageStg.Controls.Add(Me.chkStgArg)
        Me.tabPageStg.Controls.Add(Me.chkStgFor)
        Me.tabPageStg.Controls.Add(Me.chkStgDebitSurReserv)
        Me.tabPageStg.Controls.Add(Me.chkStgAutoriseReservNonPrevu)
        Me.tabPageStg.Controls.Add(Me.chkStgAutoriseReservMulti)
        Me.tabPageStg.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageStg.Name = "tabPageStg"
        Me.tabPageStg.Size = New System.Drawing.Size(382, 134)
        '
        'chkStgAutoriseReservSoldeNeg
        '
        Appearance9.FontData.BoldAsString = "False"
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgAutoriseReservSoldeNeg.Appearance = Appearance9
        Me.chkStgAutoriseReservSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservSoldeNeg.Location = New System.Drawing.Point(21, 113)
        Me.chkStgAutoriseReservSoldeNeg.Name = "chkStgAutoriseReservSoldeNeg"
        Me.chkStgAutoriseReservSoldeNeg.Size = New System.Drawing.Size(301, 16)
        Me.chkStgAutoriseReservSoldeNeg.TabIndex = 6
        Me.chkStgAutoriseReservSoldeNeg.Text = "Autoriser les réservations sur solde insuffisant"
        '
        'chkStgArg
        '
        Appearance10.FontData.BoldAsString = "False"
        Appearance10.FontData.Name = "Verdana"
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgArg.Appearance = Appearance10
        Me.chkStgArg.BackColor = System.Drawing.Color.Transparent
        Me.chkStgArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgArg.Location = New System.Drawing.Point(21, 11)
        Me.chkStgArg.Name = "chkStgArg"
        Me.chkStgArg.Size = New System.Drawing.Size(301, 16)
        Me.chkStgArg.TabIndex = 1
        Me.chkStgArg.Text = "Activer la réservation pour les modes argent"
        '
        'chkStgFor
        '
        Appearance25.FontData.BoldAsString = "False"
        Appearance25.FontData.Name = "Verdana"
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgFor.Appearance = Appearance25
        Me.chkStgFor.BackColor = System.Drawing.Color.Transparent
        Me.chkStgFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgFor.Location = New System.Drawing.Point(21, 29)
        Me.chkStgFor.Name = "chkStgFor"
        Me.chkStgFor.Size = New System.Drawing.Size(301, 16)
        Me.chkStgFor.TabIndex = 2
        Me.chkStgFor.Text = "Activer la réservation pour les modes forfait"
        '
        'chkStgDebitSurReserv
        '
        Appearance11.FontData.BoldAsString = "False"
        Appearance11.FontData.Name = "Verdana"
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgDebitSurReserv.Appearance = Appearance11
        Me.chkStgDebitSurReserv.BackColor = System.Drawing.Color.Transparent
        Me.chkStgDebitSurReserv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgDebitSurReserv.Location = New System.Drawing.Point(21, 47)
        Me.chkStgDebitSurReserv.Name = "chkStgDebitSurReserv"
        Me.chkStgDebitSurReserv.Size = New System.Drawing.Size(301, 16)
        Me.chkStgDebitSurReserv.TabIndex = 3
        Me.chkStgDebitSurReserv.Text = "Débiter lors de la réservation"
        Me.chkStgDebitSurReserv.Visible = False
        '
        'chkStgAutoriseReservNonPrevu
        '
        Appearance12.FontData.BoldAsString = "False"
        Appearance12.FontData.Name = "Verdana"
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgAutoriseReservNonPrevu.Appearance = Appearance12
        Me.chkStgAutoriseReservNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservNonPrevu.Location = New System.Drawing.Point(21, 77)
        Me.chkStgAutoriseReservNonPrevu.Name = "chkStgAutoriseReservNonPrevu"
        Me.chkStgAutoriseReservNonPrevu.Size = New System.Drawing.Size(301, 16)
        Me.chkStgAutoriseReservNonPrevu.TabIndex = 4
        Me.chkStgAutoriseReservNonPrevu.Text = "Autoriser la réservation sur repas non prévu"
        '
        'chkStgAutoriseReservMulti
        '
        Appearance13.FontData.BoldAsString = "False"
        Appearance13.FontData.Name = "Verdana"
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkStgAutoriseReservMulti.Appearance = Appearance13
        Me.chkStgAutoriseReservMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkStgAutoriseReservMulti.Location = New System.Drawing.Point(21, 95)
        Me.chkStgAutoriseReservMulti.Name = "chkStgAutoriseReservMulti"
        Me.chkStgAutoriseReservMulti.Size = New System.Drawing.Size(346, 16)
        Me.chkStgAutoriseReservMulti.TabIndex = 5
        Me.chkStgAutoriseReservMulti.Text = "Autoriser les réservations multiples pour un même repas"
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdReservationMultiple)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoPeriode)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoSelection)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoReserv)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
        '
        'cmdReservationMultiple
        '
        Me.cmdReservationMultiple.BackColor = System.Drawing.Color.Transparent
        Me.cmdReservationMultiple.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReservationMultiple.Location = New System.Drawing.Point(667, 91)
        Me.cmdReservationMultiple.Name = "cmdReservationMultiple"
        Me.cmdReservationMultiple.SetText = "Ajouter Réservation collective"
        Me.cmdReservationMultiple.Size = New System.Drawing.Size(206, 38)
        Me.cmdReservationMultiple.TabIndex = 10
        Me.ToolTip.SetToolTip(Me.cmdReservationMultiple, "Pour appliquer une réservation à un ensemble de Personnes.")
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.AjoutEnabled = True
        Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHistoSupprimer.Cancel = False
        Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(879, 127)
        Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.ModificationEnabled = True
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(81, 91)
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.SuppressionEnabled = True
        Me.BoutonsHistoSupprimer.TabIndex = 8
        Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
        Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
        Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
        Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(17, 127)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdHistoAppliquer.TabIndex = 4
        '
        'grpHistoPeriode
        '
        Me.grpHistoPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpHistoPeriode.Controls.Add(Me.tsPeriodeHisto)
        Me.grpHistoPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistoPeriode.Location = New System.Drawing.Point(19, 51)
        Me.grpHistoPeriode.Name = "grpHistoPeriode"
        Me.grpHistoPeriode.Size = New System.Drawing.Size(410, 62)
        Me.grpHistoPeriode.TabIndex = 2
        Me.grpHistoPeriode.TabStop = False
        Me.grpHistoPeriode.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(9, 23)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(398, 37)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(306, 10)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.SelectedRow = Nothing
        Me.cboHistoEtab.Size = New System.Drawing.Size(291, 23)
        Me.cboHistoEtab.TabIndex = 1
        Me.cboHistoEtab.ToujoursVisible = False
        Me.cboHistoEtab.Value = Nothing
        '
        'grpHistoSelection
        '
        Me.grpHistoSelection.BackColor = System.Drawing.Color.Transparent
        Me.grpHistoSelection.Controls.Add(Me.filterHistorique)
        Me.grpHistoSelection.Location = New System.Drawing.Point(436, 51)
        Me.grpHistoSelection.Name = "grpHistoSelection"
        Me.grpHistoSelection.Size = New System.Drawing.Size(173, 62)
        Me.grpHistoSelection.TabIndex = 3
        Me.grpHistoSelection.TabStop = False
        Me.grpHistoSelection.Text = "Sélection"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.Standard
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.DateDebut = New Date(CType(0, Long))
        Me.filterHistorique.DateFin = New Date(CType(0, Long))
        Me.filterHistorique.Detail = True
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
        Me.filterHistorique.Location = New System.Drawing.Point(18, 22)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(168, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'grdHistoReserv
        '
        Me.grdHistoReserv.ActiveCell = Nothing
        Me.grdHistoReserv.ActiveRow = Nothing
        Me.grdHistoReserv.AfficheAjoutPanier = False
        Me.grdHistoReserv.AfficheAucuneDonnee = True
        Me.grdHistoReserv.AfficheExpand = True
        Me.grdHistoReserv.AfficheExportExcel = False
        Me.grdHistoReserv.AfficheExportMail = False
        Me.grdHistoReserv.AfficheImprimer = False
        Me.grdHistoReserv.AfficheLigneActive = False
        Me.grdHistoReserv.AfficheNbLigne = True
        Me.grdHistoReserv.AfficheNbSelect = False
        Me.grdHistoReserv.AfficheRecherche = False
        Me.grdHistoReserv.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoReserv.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoReserv.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoReserv.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoReserv.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoReserv.ColonneSelect = Nothing
        Me.grdHistoReserv.ColToSearch = Nothing
        Me.grdHistoReserv.ColumnsSortedByValue = CType(resources.GetObject("grdHistoReserv.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoReserv.CreationFilter = Nothing
        Me.grdHistoReserv.DataErrorCellAppearance = Appearance39
        Me.grdHistoReserv.DataSource = Nothing
        Me.grdHistoReserv.DefaultRowHeight = -1
        Me.grdHistoReserv.ExpandDetail = True
        Me.grdHistoReserv.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoReserv.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoReserv.LigneActive = 0
        Me.grdHistoReserv.Location = New System.Drawing.Point(18, 133)
        Me.grdHistoReserv.MarqueeText = ""
        Me.grdHistoReserv.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdHistoReserv.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleLigneSimple
        Me.grdHistoReserv.Name = "grdHistoReserv"
        Me.grdHistoReserv.NbSelect = 0
        Me.grdHistoReserv.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoReserv.RowSelectorWidth = 0
        Me.grdHistoReserv.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoReserv.RowSpacingBefore = -1
        Me.grdHistoReserv.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoReserv.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHistoReserv.Size = New System.Drawing.Size(855, 400)
        Me.grdHistoReserv.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoReserv.TabIndex = 5
        Me.grdHistoReserv.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoReserv.ToolTipText = ""
        Me.grdHistoReserv.UnSelectRow = True
        Me.grdHistoReserv.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(359, 24)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des réservations"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.grpEditionPeriode)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.triTentativesReservations)
        Me.grpEdition.Controls.Add(Me.filterTentativesReservations)
        Me.grpEdition.Controls.Add(Me.cmdEditionImprimer)
        Me.grpEdition.Controls.Add(Me.triSyntheseParBorne)
        Me.grpEdition.Controls.Add(Me.cboImprimante)
        Me.grpEdition.Controls.Add(Me.filterSyntheseParBorne)
        Me.grpEdition.Controls.Add(Me.filterReservationsRepas)
        Me.grpEdition.Controls.Add(Me.filterConvivesDebitesPenalises)
        Me.grpEdition.Controls.Add(Me.triReservationsRepas)
        Me.grpEdition.Controls.Add(Me.triConvivesDebitesPenalises)
        Me.grpEdition.Controls.Add(Me.filterRepasPrisNonReserves)
        Me.grpEdition.Controls.Add(Me.triRepasPrisNonReserves)
        Me.grpEdition.Controls.Add(Me.triDebitsRepasReservesNonConsommes)
        Me.grpEdition.Controls.Add(Me.filterDebitsRepasReservesNonConsommes)
        Me.grpEdition.Controls.Add(Me.triRepasReservesNonConsommes)
        Me.grpEdition.Controls.Add(Me.filterRepasReservesNonConsommes)
        Me.grpEdition.Controls.Add(Me.optEditionReserv)
        Me.grpEdition.Location = New System.Drawing.Point(24, 145)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(671, 334)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'triTentativesReservations
        '
        Me.triTentativesReservations.BackColor = System.Drawing.SystemColors.Control
        Me.triTentativesReservations.DataValue = Nothing
        Me.triTentativesReservations.DisplayText = ""
        Me.triTentativesReservations.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triTentativesReservations.Location = New System.Drawing.Point(340, 199)
        Me.triTentativesReservations.Name = "triTentativesReservations"
        Me.triTentativesReservations.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triTentativesReservations.Size = New System.Drawing.Size(141, 22)
        Me.triTentativesReservations.TabIndex = 11
        Me.triTentativesReservations.ValueList = ValueList9
        '
        'filterTentativesReservations
        '
        Me.filterTentativesReservations.Appli = VELRELIA.Global.Appli.Standard
        Me.filterTentativesReservations.BackColor = System.Drawing.Color.Transparent
        Me.filterTentativesReservations.Checked = False
        Me.filterTentativesReservations.DateDebut = New Date(CType(0, Long))
        Me.filterTentativesReservations.DateFin = New Date(CType(0, Long))
        Me.filterTentativesReservations.Detail = True
        Me.filterTentativesReservations.Etab_Id = 0
        Me.filterTentativesReservations.FicheBloque = False
        Me.filterTentativesReservations.FicheCache = False
        Me.filterTentativesReservations.FicheSupprime = False
        Me.filterTentativesReservations.Fichier = Nothing
        Me.filterTentativesReservations.FiltreBorne = False
        Me.filterTentativesReservations.FiltreFicheBloque = False
        Me.filterTentativesReservations.FiltreFicheCache = False
        Me.filterTentativesReservations.FiltreFicheSupprime = False
        Me.filterTentativesReservations.FiltreHistorique = False
        Me.filterTentativesReservations.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterTentativesReservations.Location = New System.Drawing.Point(499, 196)
        Me.filterTentativesReservations.Name = "filterTentativesReservations"
        Me.filterTentativesReservations.Size = New System.Drawing.Size(153, 25)
        Me.filterTentativesReservations.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterTentativesReservations.TabIndex = 12
        Me.filterTentativesReservations.WhereValue = ""
        '
        'cmdEditionImprimer
        '
        Me.cmdEditionImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(245, 274)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdEditionImprimer.TabIndex = 16
        '
        'triSyntheseParBorne
        '
        Me.triSyntheseParBorne.BackColor = System.Drawing.SystemColors.Control
        Me.triSyntheseParBorne.DataValue = Nothing
        Me.triSyntheseParBorne.DisplayText = ""
        Me.triSyntheseParBorne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triSyntheseParBorne.Location = New System.Drawing.Point(340, 117)
        Me.triSyntheseParBorne.Name = "triSyntheseParBorne"
        Me.triSyntheseParBorne.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triSyntheseParBorne.Size = New System.Drawing.Size(141, 22)
        Me.triSyntheseParBorne.TabIndex = 7
        Me.triSyntheseParBorne.ValueList = ValueList10
        Me.triSyntheseParBorne.Visible = False
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(15, 282)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboImprimante.TabIndex = 15
        '
        'filterSyntheseParBorne
        '
        Me.filterSyntheseParBorne.Appli = VELRELIA.Global.Appli.Standard
        Me.filterSyntheseParBorne.BackColor = System.Drawing.Color.Transparent
        Me.filterSyntheseParBorne.Checked = False
        Me.filterSyntheseParBorne.DateDebut = New Date(CType(0, Long))
        Me.filterSyntheseParBorne.DateFin = New Date(CType(0, Long))
        Me.filterSyntheseParBorne.Detail = True
        Me.filterSyntheseParBorne.Etab_Id = 0
        Me.filterSyntheseParBorne.FicheBloque = False
        Me.filterSyntheseParBorne.FicheCache = False
        Me.filterSyntheseParBorne.FicheSupprime = False
        Me.filterSyntheseParBorne.Fichier = Nothing
        Me.filterSyntheseParBorne.FiltreBorne = False
        Me.filterSyntheseParBorne.FiltreFicheBloque = False
        Me.filterSyntheseParBorne.FiltreFicheCache = False
        Me.filterSyntheseParBorne.FiltreFicheSupprime = False
        Me.filterSyntheseParBorne.FiltreHistorique = False
        Me.filterSyntheseParBorne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterSyntheseParBorne.Location = New System.Drawing.Point(499, 114)
        Me.filterSyntheseParBorne.Name = "filterSyntheseParBorne"
        Me.filterSyntheseParBorne.Size = New System.Drawing.Size(153, 25)
        Me.filterSyntheseParBorne.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterSyntheseParBorne.TabIndex = 8
        Me.filterSyntheseParBorne.WhereValue = ""
        '
        'filterReservationsRepas
        '
        Me.filterReservationsRepas.Appli = VELRELIA.Global.Appli.Standard
        Me.filterReservationsRepas.BackColor = System.Drawing.Color.Transparent
        Me.filterReservationsRepas.Checked = False
        Me.filterReservationsRepas.DateDebut = New Date(CType(0, Long))
        Me.filterReservationsRepas.DateFin = New Date(CType(0, Long))
        Me.filterReservationsRepas.Detail = True
        Me.filterReservationsRepas.Etab_Id = 0
        Me.filterReservationsRepas.FicheBloque = False
        Me.filterReservationsRepas.FicheCache = False
        Me.filterReservationsRepas.FicheSupprime = False
        Me.filterReservationsRepas.Fichier = Nothing
        Me.filterReservationsRepas.FiltreBorne = True
        Me.filterReservationsRepas.FiltreFicheBloque = False
        Me.filterReservationsRepas.FiltreFicheCache = False
        Me.filterReservationsRepas.FiltreFicheSupprime = False
        Me.filterReservationsRepas.FiltreHistorique = False
        Me.filterReservationsRepas.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterReservationsRepas.Location = New System.Drawing.Point(499, 26)
        Me.filterReservationsRepas.Name = "filterReservationsRepas"
        Me.filterReservationsRepas.Size = New System.Drawing.Size(153, 25)
        Me.filterReservationsRepas.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterReservationsRepas.TabIndex = 2
        Me.filterReservationsRepas.WhereValue = ""
        '
        'filterConvivesDebitesPenalises
        '
        Me.filterConvivesDebitesPenalises.Appli = VELRELIA.Global.Appli.Standard
        Me.filterConvivesDebitesPenalises.BackColor = System.Drawing.Color.Transparent
        Me.filterConvivesDebitesPenalises.Checked = False
        Me.filterConvivesDebitesPenalises.DateDebut = New Date(CType(0, Long))
        Me.filterConvivesDebitesPenalises.DateFin = New Date(CType(0, Long))
        Me.filterConvivesDebitesPenalises.Detail = True
        Me.filterConvivesDebitesPenalises.Etab_Id = 0
        Me.filterConvivesDebitesPenalises.FicheBloque = False
        Me.filterConvivesDebitesPenalises.FicheCache = False
        Me.filterConvivesDebitesPenalises.FicheSupprime = False
        Me.filterConvivesDebitesPenalises.Fichier = Nothing
        Me.filterConvivesDebitesPenalises.FiltreBorne = False
        Me.filterConvivesDebitesPenalises.FiltreFicheBloque = False
        Me.filterConvivesDebitesPenalises.FiltreFicheCache = False
        Me.filterConvivesDebitesPenalises.FiltreFicheSupprime = False
        Me.filterConvivesDebitesPenalises.FiltreHistorique = False
        Me.filterConvivesDebitesPenalises.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterConvivesDebitesPenalises.Location = New System.Drawing.Point(499, 225)
        Me.filterConvivesDebitesPenalises.Name = "filterConvivesDebitesPenalises"
        Me.filterConvivesDebitesPenalises.Size = New System.Drawing.Size(153, 25)
        Me.filterConvivesDebitesPenalises.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterConvivesDebitesPenalises.TabIndex = 14
        Me.filterConvivesDebitesPenalises.Visible = False
        Me.filterConvivesDebitesPenalises.WhereValue = ""
        '
        'triReservationsRepas
        '
        Me.triReservationsRepas.BackColor = System.Drawing.SystemColors.Control
        Me.triReservationsRepas.DataValue = Nothing
        Me.triReservationsRepas.DisplayText = ""
        Me.triReservationsRepas.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triReservationsRepas.Location = New System.Drawing.Point(340, 29)
        Me.triReservationsRepas.Name = "triReservationsRepas"
        Me.triReservationsRepas.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triReservationsRepas.Size = New System.Drawing.Size(141, 22)
        Me.triReservationsRepas.TabIndex = 1
        Me.triReservationsRepas.ValueList = ValueList11
        '
        'triConvivesDebitesPenalises
        '
        Me.triConvivesDebitesPenalises.BackColor = System.Drawing.SystemColors.Control
        Me.triConvivesDebitesPenalises.DataValue = Nothing
        Me.triConvivesDebitesPenalises.DisplayText = ""
        Me.triConvivesDebitesPenalises.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triConvivesDebitesPenalises.Location = New System.Drawing.Point(340, 228)
        Me.triConvivesDebitesPenalises.Name = "triConvivesDebitesPenalises"
        Me.triConvivesDebitesPenalises.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triConvivesDebitesPenalises.Size = New System.Drawing.Size(141, 22)
        Me.triConvivesDebitesPenalises.TabIndex = 13
        Me.triConvivesDebitesPenalises.ValueList = ValueList12
        Me.triConvivesDebitesPenalises.Visible = False
        '
        'filterRepasPrisNonReserves
        '
        Me.filterRepasPrisNonReserves.Appli = VELRELIA.Global.Appli.Standard
        Me.filterRepasPrisNonReserves.BackColor = System.Drawing.Color.Transparent
        Me.filterRepasPrisNonReserves.Checked = False
        Me.filterRepasPrisNonReserves.DateDebut = New Date(CType(0, Long))
        Me.filterRepasPrisNonReserves.DateFin = New Date(CType(0, Long))
        Me.filterRepasPrisNonReserves.Detail = True
        Me.filterRepasPrisNonReserves.Etab_Id = 0
        Me.filterRepasPrisNonReserves.FicheBloque = False
        Me.filterRepasPrisNonReserves.FicheCache = False
        Me.filterRepasPrisNonReserves.FicheSupprime = False
        Me.filterRepasPrisNonReserves.Fichier = Nothing
        Me.filterRepasPrisNonReserves.FiltreBorne = True
        Me.filterRepasPrisNonReserves.FiltreFicheBloque = False
        Me.filterRepasPrisNonReserves.FiltreFicheCache = False
        Me.filterRepasPrisNonReserves.FiltreFicheSupprime = False
        Me.filterRepasPrisNonReserves.FiltreHistorique = False
        Me.filterRepasPrisNonReserves.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRepasPrisNonReserves.Location = New System.Drawing.Point(499, 55)
        Me.filterRepasPrisNonReserves.Name = "filterRepasPrisNonReserves"
        Me.filterRepasPrisNonReserves.Size = New System.Drawing.Size(153, 25)
        Me.filterRepasPrisNonReserves.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterRepasPrisNonReserves.TabIndex = 4
        Me.filterRepasPrisNonReserves.WhereValue = ""
        '
        'triRepasPrisNonReserves
        '
        Me.triRepasPrisNonReserves.BackColor = System.Drawing.SystemColors.Control
        Me.triRepasPrisNonReserves.DataValue = Nothing
        Me.triRepasPrisNonReserves.DisplayText = ""
        Me.triRepasPrisNonReserves.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRepasPrisNonReserves.Location = New System.Drawing.Point(340, 58)
        Me.triRepasPrisNonReserves.Name = "triRepasPrisNonReserves"
        Me.triRepasPrisNonReserves.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triRepasPrisNonReserves.Size = New System.Drawing.Size(141, 22)
        Me.triRepasPrisNonReserves.TabIndex = 3
        Me.triRepasPrisNonReserves.ValueList = ValueList15
        '
        'triDebitsRepasReservesNonConsommes
        '
        Me.triDebitsRepasReservesNonConsommes.BackColor = System.Drawing.SystemColors.Control
        Me.triDebitsRepasReservesNonConsommes.DataValue = Nothing
        Me.triDebitsRepasReservesNonConsommes.DisplayText = ""
        Me.triDebitsRepasReservesNonConsommes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDebitsRepasReservesNonConsommes.Location = New System.Drawing.Point(340, 146)
        Me.triDebitsRepasReservesNonConsommes.Name = "triDebitsRepasReservesNonConsommes"
        Me.triDebitsRepasReservesNonConsommes.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triDebitsRepasReservesNonConsommes.Size = New System.Drawing.Size(141, 22)
        Me.triDebitsRepasReservesNonConsommes.TabIndex = 9
        Me.triDebitsRepasReservesNonConsommes.ValueList = ValueList14
        '
        'filterDebitsRepasReservesNonConsommes
        '
        Me.filterDebitsRepasReservesNonConsommes.Appli = VELRELIA.Global.Appli.Standard
        Me.filterDebitsRepasReservesNonConsommes.BackColor = System.Drawing.Color.Transparent
        Me.filterDebitsRepasReservesNonConsommes.Checked = False
        Me.filterDebitsRepasReservesNonConsommes.DateDebut = New Date(CType(0, Long))
        Me.filterDebitsRepasReservesNonConsommes.DateFin = New Date(CType(0, Long))
        Me.filterDebitsRepasReservesNonConsommes.Detail = True
        Me.filterDebitsRepasReservesNonConsommes.Etab_Id = 0
        Me.filterDebitsRepasReservesNonConsommes.FicheBloque = False
        Me.filterDebitsRepasReservesNonConsommes.FicheCache = False
        Me.filterDebitsRepasReservesNonConsommes.FicheSupprime = False
        Me.filterDebitsRepasReservesNonConsommes.Fichier = Nothing
        Me.filterDebitsRepasReservesNonConsommes.FiltreBorne = False
        Me.filterDebitsRepasReservesNonConsommes.FiltreFicheBloque = False
        Me.filterDebitsRepasReservesNonConsommes.FiltreFicheCache = False
        Me.filterDebitsRepasReservesNonConsommes.FiltreFicheSupprime = False
        Me.filterDebitsRepasReservesNonConsommes.FiltreHistorique = False
        Me.filterDebitsRepasReservesNonConsommes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDebitsRepasReservesNonConsommes.Location = New System.Drawing.Point(499, 143)
        Me.filterDebitsRepasReservesNonConsommes.Name = "filterDebitsRepasReservesNonConsommes"
        Me.filterDebitsRepasReservesNonConsommes.Size = New System.Drawing.Size(153, 25)
        Me.filterDebitsRepasReservesNonConsommes.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterDebitsRepasReservesNonConsommes.TabIndex = 10
        Me.filterDebitsRepasReservesNonConsommes.WhereValue = ""
        '
        'triRepasReservesNonConsommes
        '
        Me.triRepasReservesNonConsommes.BackColor = System.Drawing.SystemColors.Control
        Me.triRepasReservesNonConsommes.DataValue = Nothing
        Me.triRepasReservesNonConsommes.DisplayText = ""
        Me.triRepasReservesNonConsommes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRepasReservesNonConsommes.Location = New System.Drawing.Point(340, 88)
        Me.triRepasReservesNonConsommes.Name = "triRepasReservesNonConsommes"
        Me.triRepasReservesNonConsommes.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triRepasReservesNonConsommes.Size = New System.Drawing.Size(141, 22)
        Me.triRepasReservesNonConsommes.TabIndex = 5
        Me.triRepasReservesNonConsommes.ValueList = ValueList13
        '
        'filterRepasReservesNonConsommes
        '
        Me.filterRepasReservesNonConsommes.Appli = VELRELIA.Global.Appli.Standard
        Me.filterRepasReservesNonConsommes.BackColor = System.Drawing.Color.Transparent
        Me.filterRepasReservesNonConsommes.Checked = False
        Me.filterRepasReservesNonConsommes.DateDebut = New Date(CType(0, Long))
        Me.filterRepasReservesNonConsommes.DateFin = New Date(CType(0, Long))
        Me.filterRepasReservesNonConsommes.Detail = True
        Me.filterRepasReservesNonConsommes.Etab_Id = 0
        Me.filterRepasReservesNonConsommes.FicheBloque = False
        Me.filterRepasReservesNonConsommes.FicheCache = False
        Me.filterRepasReservesNonConsommes.FicheSupprime = False
        Me.filterRepasReservesNonConsommes.Fichier = Nothing
        Me.filterRepasReservesNonConsommes.FiltreBorne = True
        Me.filterRepasReservesNonConsommes.FiltreFicheBloque = False
        Me.filterRepasReservesNonConsommes.FiltreFicheCache = False
        Me.filterRepasReservesNonConsommes.FiltreFicheSupprime = False
        Me.filterRepasReservesNonConsommes.FiltreHistorique = False
        Me.filterRepasReservesNonConsommes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRepasReservesNonConsommes.Location = New System.Drawing.Point(499, 85)
        Me.filterRepasReservesNonConsommes.Name = "filterRepasReservesNonConsommes"
        Me.filterRepasReservesNonConsommes.Size = New System.Drawing.Size(153, 25)
        Me.filterRepasReservesNonConsommes.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterRepasReservesNonConsommes.TabIndex = 6
        Me.filterRepasReservesNonConsommes.WhereValue = ""
        '
        'optEditionReserv
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance29.FontData.BoldAsString = "False"
        Me.optEditionReserv.Appearance = Appearance29
        Me.optEditionReserv.BackColor = System.Drawing.Color.Transparent
        Me.optEditionReserv.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem2.DataValue = "ReservationsRepas"
        ValueListItem2.DisplayText = "Liste des réservations de repas"
        ValueListItem3.DataValue = "RepasPrisNonReserves"
        ValueListItem3.DisplayText = "Liste des repas pris et non-réservés"
        ValueListItem4.DataValue = "RepasReservesNonConsommes"
        ValueListItem4.DisplayText = "Liste des repas réservés et non-consommés"
        ValueListItem5.DataValue = "SyntheseParBorne"
        ValueListItem5.DisplayText = "Synthèse par borne de réservation"
        ValueListItem6.DataValue = "DebitsRepasReservesNonConsommes"
        ValueListItem6.DisplayText = "Liste des débits de repas réservés non consommés"
        ValueListItem7.DataValue = "Recapitulatif"
        ValueListItem7.DisplayText = "Prévision de repas (sur 4 semaines)"
        ValueListItem8.DataValue = "TentativesReservations"
        ValueListItem8.DisplayText = "Liste des tentatives de réservation"
        ValueListItem9.DataValue = "ConvivesDebitesPenalises"
        ValueListItem9.DisplayText = "Liste des convives débités / pénalisés (non implementé)"
        Me.optEditionReserv.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.optEditionReserv.ItemSpacingVertical = 13
        Me.optEditionReserv.Location = New System.Drawing.Point(15, 29)
        Me.optEditionReserv.Name = "optEditionReserv"
        Me.optEditionReserv.Size = New System.Drawing.Size(311, 195)
        Me.optEditionReserv.TabIndex = 0
        '
        'grpEditionPeriode
        '
        Me.grpEditionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPeriode.Controls.Add(Me.tsPeriode)
        Me.grpEditionPeriode.Controls.Add(Me.lblTitreRepasEdition)
        Me.grpEditionPeriode.Controls.Add(Me.cboUsage)
        Me.grpEditionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpEditionPeriode.Location = New System.Drawing.Point(24, 59)
        Me.grpEditionPeriode.Name = "grpEditionPeriode"
        Me.grpEditionPeriode.Size = New System.Drawing.Size(671, 63)
        Me.grpEditionPeriode.TabIndex = 1
        Me.grpEditionPeriode.TabStop = False
        Me.grpEditionPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(193, 21)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 2
        '
        'lblTitreRepasEdition
        '
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Appearance30.TextHAlignAsString = "Left"
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblTitreRepasEdition.Appearance = Appearance30
        Me.lblTitreRepasEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRepasEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRepasEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRepasEdition.Location = New System.Drawing.Point(15, 28)
        Me.lblTitreRepasEdition.Name = "lblTitreRepasEdition"
        Me.lblTitreRepasEdition.Size = New System.Drawing.Size(42, 18)
        Me.lblTitreRepasEdition.TabIndex = 0
        Me.lblTitreRepasEdition.Text = "Repas"
        '
        'cboUsage
        '
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance32.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance32
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(63, 24)
        Me.cboUsage.MaxDropDownItems = 12
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(102, 23)
        Me.cboUsage.TabIndex = 1
        '
        'lblTitreEdition
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance33.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreEdition.Appearance = Appearance33
        Me.lblTitreEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(320, 21)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées aux réservations"
        '
        'tabPageEnCours
        '
        Me.tabPageEnCours.Controls.Add(Me.lblTitreNbDispense)
        Me.tabPageEnCours.Controls.Add(Me.lblNbDispense)
        Me.tabPageEnCours.Controls.Add(Me.cboEtabEnCours)
        Me.tabPageEnCours.Controls.Add(Me.lblTitreEnCours)
        Me.tabPageEnCours.Controls.Add(Me.grdReservationEnCours)
        Me.tabPageEnCours.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEnCours.Name = "tabPageEnCours"
        Me.tabPageEnCours.Size = New System.Drawing.Size(988, 543)
        '
        'lblTitreNbDispense
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreNbDispense.Appearance = Appearance14
        Me.lblTitreNbDispense.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbDispense.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbDispense.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbDispense.Location = New System.Drawing.Point(47, 472)
        Me.lblTitreNbDispense.Name = "lblTitreNbDispense"
        Me.lblTitreNbDispense.Size = New System.Drawing.Size(193, 18)
        Me.lblTitreNbDispense.TabIndex = 0
        Me.lblTitreNbDispense.Text = "hôtes dispensés de réservation"
        Me.ToolTip.SetToolTip(Me.lblTitreNbDispense, "Les Personnes dispensées de réservation ne sont pas comptabilisées dans le tablea" & _
                "u ci-dessus.")
        '
        'lblNbDispense
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblNbDispense.Appearance = Appearance15
        Me.lblNbDispense.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNbDispense.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNbDispense.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbDispense.Location = New System.Drawing.Point(12, 472)
        Me.lblNbDispense.Name = "lblNbDispense"
        Me.lblNbDispense.Size = New System.Drawing.Size(42, 18)
        Me.lblNbDispense.TabIndex = 0
        Me.lblNbDispense.Text = "9999"
        Me.ToolTip.SetToolTip(Me.lblNbDispense, "Les Personnes dispensées de réservation ne sont pas comptabilisées dans le tablea" & _
                "u ci-dessus.")
        '
        'cboEtabEnCours
        '
        Me.cboEtabEnCours.ActiveRow = Nothing
        Me.cboEtabEnCours.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabEnCours.ConfigCommune = False
        Me.cboEtabEnCours.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabEnCours.Location = New System.Drawing.Point(251, 15)
        Me.cboEtabEnCours.Name = "cboEtabEnCours"
        Me.cboEtabEnCours.SelectedRow = Nothing
        Me.cboEtabEnCours.Size = New System.Drawing.Size(291, 23)
        Me.cboEtabEnCours.TabIndex = 1
        Me.cboEtabEnCours.ToujoursVisible = False
        Me.cboEtabEnCours.Value = Nothing
        '
        'lblTitreEnCours
        '
        Me.lblTitreEnCours.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblTitreEnCours.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEnCours.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEnCours.Location = New System.Drawing.Point(6, 14)
        Me.lblTitreEnCours.Name = "lblTitreEnCours"
        Me.lblTitreEnCours.Size = New System.Drawing.Size(282, 24)
        Me.lblTitreEnCours.TabIndex = 0
        Me.lblTitreEnCours.Text = "Réservations en cours"
        '
        'grdReservationEnCours
        '
        Me.grdReservationEnCours.ActiveCell = Nothing
        Me.grdReservationEnCours.ActiveRow = Nothing
        Me.grdReservationEnCours.AfficheAjoutPanier = False
        Me.grdReservationEnCours.AfficheAucuneDonnee = False
        Me.grdReservationEnCours.AfficheExpand = False
        Me.grdReservationEnCours.AfficheExportExcel = False
        Me.grdReservationEnCours.AfficheExportMail = False
        Me.grdReservationEnCours.AfficheImprimer = True
        Me.grdReservationEnCours.AfficheLigneActive = False
        Me.grdReservationEnCours.AfficheNbLigne = True
        Me.grdReservationEnCours.AfficheNbSelect = False
        Me.grdReservationEnCours.AfficheRecherche = False
        Me.grdReservationEnCours.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdReservationEnCours.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdReservationEnCours.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdReservationEnCours.BackColor = System.Drawing.SystemColors.Control
        Me.grdReservationEnCours.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdReservationEnCours.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdReservationEnCours.ColonneSelect = Nothing
        Me.grdReservationEnCours.ColToSearch = Nothing
        Me.grdReservationEnCours.ColumnsSortedByValue = CType(resources.GetObject("grdReservationEnCours.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdReservationEnCours.CreationFilter = Nothing
        Me.grdReservationEnCours.DataErrorCellAppearance = Appearance38
        Me.grdReservationEnCours.DataSource = Nothing
        Me.grdReservationEnCours.DefaultRowHeight = -1
        Me.grdReservationEnCours.ExpandDetail = True
        Me.grdReservationEnCours.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdReservationEnCours.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdReservationEnCours.LigneActive = 0
        Me.grdReservationEnCours.Location = New System.Drawing.Point(11, 54)
        Me.grdReservationEnCours.MarqueeText = ""
        Me.grdReservationEnCours.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdReservationEnCours.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleLigneSimple
        Me.grdReservationEnCours.Name = "grdReservationEnCours"
        Me.grdReservationEnCours.NbSelect = 0
        Me.grdReservationEnCours.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdReservationEnCours.RowSelectorWidth = 0
        Me.grdReservationEnCours.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdReservationEnCours.RowSpacingBefore = -1
        Me.grdReservationEnCours.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdReservationEnCours.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdReservationEnCours.Size = New System.Drawing.Size(823, 412)
        Me.grdReservationEnCours.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdReservationEnCours.TabIndex = 2
        Me.grdReservationEnCours.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdReservationEnCours.ToolTipText = ""
        Me.grdReservationEnCours.UnSelectRow = True
        Me.grdReservationEnCours.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageConfiguration.Controls.Add(Me.cmdSaisieRapide)
        Me.tabPageConfiguration.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageConfiguration.Controls.Add(Me.chkConfig_Save_Tentative)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsReserv)
        Me.tabPageConfiguration.Controls.Add(Me.grpRepas)
        Me.tabPageConfiguration.Controls.Add(Me.tabElvComStg)
        Me.tabPageConfiguration.Controls.Add(Me.cboEtab)
        Me.tabPageConfiguration.Controls.Add(Me.lblTitre)
        Me.tabPageConfiguration.Controls.Add(Me.grdReserv)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(988, 543)
        '
        'UltraPictureBox1
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance34
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(611, 3)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 8
        '
        'cmdSaisieRapide
        '
        Appearance35.FontData.Name = "Verdana"
        Appearance35.FontData.SizeInPoints = 8.0!
        Appearance35.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdSaisieRapide.Appearance = Appearance35
        Me.cmdSaisieRapide.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdSaisieRapide.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdSaisieRapide.Location = New System.Drawing.Point(887, 381)
        Me.cmdSaisieRapide.Name = "cmdSaisieRapide"
        Me.cmdSaisieRapide.Size = New System.Drawing.Size(78, 39)
        Me.cmdSaisieRapide.TabIndex = 10
        Me.cmdSaisieRapide.Text = "Saisie rapide"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.lnkConfigEtab)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox1.Location = New System.Drawing.Point(602, 11)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(370, 211)
        Me.UltraGroupBox1.TabIndex = 7
        '
        'lnkConfigEtab
        '
        Me.lnkConfigEtab.AutoSize = True
        Me.lnkConfigEtab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkConfigEtab.Location = New System.Drawing.Point(167, 138)
        Me.lnkConfigEtab.Name = "lnkConfigEtab"
        Me.lnkConfigEtab.Size = New System.Drawing.Size(190, 13)
        Me.lnkConfigEtab.TabIndex = 9
        Me.lnkConfigEtab.TabStop = True
        Me.lnkConfigEtab.Text = "Menu ""Configuration / Etablissements"""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(358, 39)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "J + 2 = Réservation pour le repas du 2ème jour ouvré suivant." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple :  une r" & _
            "éservation le Vendredi réserve le repas du Mardi suivant si le Samedi et le Dimanc" & _
            "he ne sont pas des jours ouvrés." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(358, 40)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "J + 1 = Réservation pour le repas du prochain jour ouvré." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple :  une rés" & _
            "ervation le Mardi réserve le repas du Jeudi si le Mercredi n'est pas un jour ouvré."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(358, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Configuration des jours ouvrés : "
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(351, 34)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Un Paramètrage complémentaire se trouve également au niveau de la configuration d" & _
            "u kiosk LorbeVo (EVROTEC)"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(319, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "J + 0 = Réservation pour le repas du même jour ou réservation par Internet."
        '
        'chkConfig_Save_Tentative
        '
        Appearance23.FontData.Name = "Verdana"
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Save_Tentative.Appearance = Appearance23
        Me.chkConfig_Save_Tentative.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Save_Tentative.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Save_Tentative.Location = New System.Drawing.Point(14, 231)
        Me.chkConfig_Save_Tentative.Name = "chkConfig_Save_Tentative"
        Me.chkConfig_Save_Tentative.Size = New System.Drawing.Size(290, 19)
        Me.chkConfig_Save_Tentative.TabIndex = 4
        Me.chkConfig_Save_Tentative.Text = "Enregistrer les tentatives de passage"
        Me.ToolTip.SetToolTip(Me.chkConfig_Save_Tentative, "Permet d'historiser les passages qui n'ont pas aboutis à une réservation.")
        '
        'BoutonsReserv
        '
        Me.BoutonsReserv.Ajout = True
        Me.BoutonsReserv.AjoutEnabled = True
        Me.BoutonsReserv.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsReserv.Cancel = False
        Me.BoutonsReserv.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsReserv.Location = New System.Drawing.Point(887, 245)
        Me.BoutonsReserv.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.BoutonsReserv.Modification = True
        Me.BoutonsReserv.ModificationEnabled = True
        Me.BoutonsReserv.Name = "BoutonsReserv"
        Me.BoutonsReserv.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsReserv.Suppression = True
        Me.BoutonsReserv.SuppressionEnabled = True
        Me.BoutonsReserv.TabIndex = 6
        Me.BoutonsReserv.TextAjouter = "Ajouter"
        Me.BoutonsReserv.TextAnnuler = "Annuler"
        Me.BoutonsReserv.TextModifier = "Modifier"
        Me.BoutonsReserv.TextSupprimer = "Supprimer"
        '
        'grpRepas
        '
        Me.grpRepas.BackColor = System.Drawing.Color.Transparent
        Me.grpRepas.Controls.Add(Me.chkConfig_Active_Pdj)
        Me.grpRepas.Controls.Add(Me.chkConfig_Active_Gout)
        Me.grpRepas.Controls.Add(Me.chkConfig_Active_Din)
        Me.grpRepas.Controls.Add(Me.chkConfig_Active_Coll)
        Me.grpRepas.Controls.Add(Me.chkConfig_Active_Dej)
        Me.grpRepas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRepas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpRepas.Location = New System.Drawing.Point(421, 65)
        Me.grpRepas.Name = "grpRepas"
        Me.grpRepas.Size = New System.Drawing.Size(161, 157)
        Me.grpRepas.TabIndex = 3
        Me.grpRepas.TabStop = False
        Me.grpRepas.Text = "Repas avec réservations"
        '
        'chkConfig_Active_Pdj
        '
        Appearance36.FontData.BoldAsString = "False"
        Appearance36.FontData.Name = "Verdana"
        Appearance36.ForeColor = System.Drawing.Color.Black
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Active_Pdj.Appearance = Appearance36
        Me.chkConfig_Active_Pdj.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Pdj.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Pdj.Location = New System.Drawing.Point(27, 35)
        Me.chkConfig_Active_Pdj.Name = "chkConfig_Active_Pdj"
        Me.chkConfig_Active_Pdj.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Active_Pdj.TabIndex = 1
        Me.chkConfig_Active_Pdj.Text = "Petit déjeuner"
        '
        'chkConfig_Active_Gout
        '
        Appearance16.FontData.BoldAsString = "False"
        Appearance16.FontData.Name = "Verdana"
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Active_Gout.Appearance = Appearance16
        Me.chkConfig_Active_Gout.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Gout.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Gout.Location = New System.Drawing.Point(27, 98)
        Me.chkConfig_Active_Gout.Name = "chkConfig_Active_Gout"
        Me.chkConfig_Active_Gout.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Active_Gout.TabIndex = 4
        Me.chkConfig_Active_Gout.Text = "Goûter"
        '
        'chkConfig_Active_Din
        '
        Appearance37.FontData.BoldAsString = "False"
        Appearance37.FontData.Name = "Verdana"
        Appearance37.ForeColor = System.Drawing.Color.Black
        Appearance37.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Active_Din.Appearance = Appearance37
        Me.chkConfig_Active_Din.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Din.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Din.Location = New System.Drawing.Point(27, 119)
        Me.chkConfig_Active_Din.Name = "chkConfig_Active_Din"
        Me.chkConfig_Active_Din.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Active_Din.TabIndex = 5
        Me.chkConfig_Active_Din.Text = "Dîner"
        '
        'chkConfig_Active_Coll
        '
        Appearance17.FontData.BoldAsString = "False"
        Appearance17.FontData.Name = "Verdana"
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Active_Coll.Appearance = Appearance17
        Me.chkConfig_Active_Coll.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Coll.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Coll.Location = New System.Drawing.Point(27, 56)
        Me.chkConfig_Active_Coll.Name = "chkConfig_Active_Coll"
        Me.chkConfig_Active_Coll.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Active_Coll.TabIndex = 2
        Me.chkConfig_Active_Coll.Text = "Collation"
        '
        'chkConfig_Active_Dej
        '
        Appearance18.FontData.BoldAsString = "False"
        Appearance18.FontData.Name = "Verdana"
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Active_Dej.Appearance = Appearance18
        Me.chkConfig_Active_Dej.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Dej.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Active_Dej.Location = New System.Drawing.Point(27, 77)
        Me.chkConfig_Active_Dej.Name = "chkConfig_Active_Dej"
        Me.chkConfig_Active_Dej.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Active_Dej.TabIndex = 3
        Me.chkConfig_Active_Dej.Text = "Déjeuner"
        '
        'tabElvComStg
        '
        Appearance19.BackColor = System.Drawing.Color.Transparent
        Me.tabElvComStg.Appearance = Appearance19
        Me.tabElvComStg.BackColorInternal = System.Drawing.SystemColors.Control
        Me.tabElvComStg.Controls.Add(Me.tabSharedEleComStg)
        Me.tabElvComStg.Controls.Add(Me.tabPageElv)
        Me.tabElvComStg.Controls.Add(Me.tabPageCom)
        Me.tabElvComStg.Controls.Add(Me.tabPageStg)
        Me.tabElvComStg.Location = New System.Drawing.Point(14, 65)
        Me.tabElvComStg.MinTabWidth = 100
        Me.tabElvComStg.Name = "tabElvComStg"
        Me.tabElvComStg.SharedControlsPage = Me.tabSharedEleComStg
        Me.tabElvComStg.Size = New System.Drawing.Size(386, 160)
        Me.tabElvComStg.TabIndex = 2
        Me.tabElvComStg.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        Appearance20.FontData.BoldAsString = "True"
        Appearance20.ForeColor = System.Drawing.Color.Navy
        UltraTab7.ActiveAppearance = Appearance20
        UltraTab7.TabPage = Me.tabPageElv
        UltraTab7.Text = "Élèves"
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance21.FontData.BoldAsString = "True"
        Appearance21.ForeColor = System.Drawing.Color.Green
        UltraTab8.ActiveAppearance = Appearance21
        UltraTab8.TabPage = Me.tabPageCom
        UltraTab8.Text = "Commensaux"
        Appearance22.FontData.BoldAsString = "True"
        Appearance22.ForeColor = System.Drawing.Color.Olive
        UltraTab9.ActiveAppearance = Appearance22
        UltraTab9.TabPage = Me.tabPageStg
        UltraTab9.Text = "Stagiaires"
        Me.tabElvComStg.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab7, UltraTab8, UltraTab9})
        '
        'tabSharedEleComStg
        '
        Me.tabSharedEleComStg.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedEleComStg.Name = "tabSharedEleComStg"
        Me.tabSharedEleComStg.Size = New System.Drawing.Size(382, 134)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(328, 11)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(254, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(312, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Configuration des réservations"
        '
        'grdReserv
        '
        Me.grdReserv.ActiveCell = Nothing
        Me.grdReserv.ActiveRow = Nothing
        Me.grdReserv.AfficheAjoutPanier = False
        Me.grdReserv.AfficheAucuneDonnee = False
        Me.grdReserv.AfficheExpand = False
        Me.grdReserv.AfficheExportExcel = False
        Me.grdReserv.AfficheExportMail = False
        Me.grdReserv.AfficheImprimer = True
        Me.grdReserv.AfficheLigneActive = False
        Me.grdReserv.AfficheNbLigne = True
        Me.grdReserv.AfficheNbSelect = False
        Me.grdReserv.AfficheRecherche = False
        Me.grdReserv.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdReserv.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdReserv.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdReserv.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdReserv.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdReserv.ColonneSelect = Nothing
        Me.grdReserv.ColToSearch = Nothing
        Me.grdReserv.ColumnsSortedByValue = CType(resources.GetObject("grdReserv.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdReserv.CreationFilter = Nothing
        Me.grdReserv.DataErrorCellAppearance = Appearance31
        Me.grdReserv.DataSource = Nothing
        Me.grdReserv.DefaultRowHeight = -1
        Me.grdReserv.ExpandDetail = True
        Me.grdReserv.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdReserv.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdReserv.LigneActive = 0
        Me.grdReserv.Location = New System.Drawing.Point(14, 254)
        Me.grdReserv.MarqueeText = ""
        Me.grdReserv.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdReserv.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleLigneSimple
        Me.grdReserv.Name = "grdReserv"
        Me.grdReserv.NbSelect = 0
        Me.grdReserv.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdReserv.RowSelectorWidth = 0
        Me.grdReserv.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdReserv.RowSpacingBefore = -1
        Me.grdReserv.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdReserv.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdReserv.Size = New System.Drawing.Size(861, 280)
        Me.grdReserv.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdReserv.TabIndex = 5
        Me.grdReserv.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdReserv.ToolTipText = ""
        Me.grdReserv.UnSelectRow = True
        Me.grdReserv.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 200
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.InitialDelay = 200
        Me.ToolTip.ReshowDelay = 40
        '
        'tabReserv
        '
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabReserv.Appearance = Appearance40
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabReserv.ClientAreaAppearance = Appearance41
        Me.tabReserv.Controls.Add(Me.tabSharedReserv)
        Me.tabReserv.Controls.Add(Me.tabPageHistorique)
        Me.tabReserv.Controls.Add(Me.tabPageEdition)
        Me.tabReserv.Controls.Add(Me.tabPageConfiguration)
        Me.tabReserv.Controls.Add(Me.tabPageEnCours)
        Me.tabReserv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabReserv.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabReserv.Location = New System.Drawing.Point(0, 0)
        Me.tabReserv.MinTabWidth = 120
        Me.tabReserv.Name = "tabReserv"
        Appearance42.BackColor = System.Drawing.Color.White
        Appearance42.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance42.FontData.BoldAsString = "True"
        Appearance42.FontData.Name = "Trebuchet MS"
        Appearance42.FontData.SizeInPoints = 10.0!
        Me.tabReserv.SelectedTabAppearance = Appearance42
        Me.tabReserv.SharedControlsPage = Me.tabSharedReserv
        Me.tabReserv.Size = New System.Drawing.Size(992, 579)
        Me.tabReserv.TabIndex = 0
        UltraTab5.Key = "Historique"
        UltraTab5.TabPage = Me.tabPageHistorique
        UltraTab5.Text = "Historique"
        UltraTab6.Key = "Edition"
        UltraTab6.TabPage = Me.tabPageEdition
        UltraTab6.Text = "Editions"
        UltraTab2.Key = "EnCours"
        UltraTab2.TabPage = Me.tabPageEnCours
        UltraTab2.Text = "Réservations en cours"
        UltraTab1.Key = "Configuration"
        UltraTab1.TabPage = Me.tabPageConfiguration
        UltraTab1.Text = "Configuration"
        Me.tabReserv.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab5, UltraTab6, UltraTab2, UltraTab1})
        Me.tabReserv.TabSize = New System.Drawing.Size(0, 30)
        Me.tabReserv.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'tabSharedReserv
        '
        Me.tabSharedReserv.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedReserv.Name = "tabSharedReserv"
        Me.tabSharedReserv.Size = New System.Drawing.Size(988, 543)
        '
        'frmReserv
        '
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmReserv"
        Me.Text = "Gestion des réservations de repas"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageElv.ResumeLayout(False)
        Me.tabPageCom.ResumeLayout(False)
        Me.tabPageStg.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpHistoPeriode.ResumeLayout(False)
        Me.grpHistoSelection.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optEditionReserv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEditionPeriode.ResumeLayout(False)
        Me.grpEditionPeriode.PerformLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEnCours.ResumeLayout(False)
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.grpRepas.ResumeLayout(False)
        CType(Me.tabElvComStg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabElvComStg.ResumeLayout(False)
        CType(Me.tabReserv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReserv.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
