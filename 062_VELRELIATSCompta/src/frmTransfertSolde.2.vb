#Region " Imports "

Imports System.Data.SqlClient

Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Validate
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe

Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
#End Region

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region " Code de Initialize Designer "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance18 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Appearance18 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmTransfertSolde))
        Appearance4 = New Infragistics.Win.Appearance
        Appearance28 = New Infragistics.Win.Appearance
        Appearance29 = New Infragistics.Win.Appearance
        Appearance13 = New Infragistics.Win.Appearance
        Appearance11 = New Infragistics.Win.Appearance
        Appearance15 = New Infragistics.Win.Appearance
        Appearance1 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance12 = New Infragistics.Win.Appearance
        Appearance14 = New Infragistics.Win.Appearance
        Appearance26 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance9 = New Infragistics.Win.Appearance
        Appearance10 = New Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance8 = New Infragistics.Win.Appearance
        Appearance30 = New Infragistics.Win.Appearance
        Appearance19 = New Infragistics.Win.Appearance
        Appearance22 = New Infragistics.Win.Appearance
        Appearance25 = New Infragistics.Win.Appearance
        Appearance17 = New Infragistics.Win.Appearance
        Appearance21 = New Infragistics.Win.Appearance
        Appearance27 = New Infragistics.Win.Appearance
        Appearance23 = New Infragistics.Win.Appearance
        Appearance24 = New Infragistics.Win.Appearance
        Appearance31 = New Infragistics.Win.Appearance
        Appearance32 = New Infragistics.Win.Appearance
        Appearance33 = New Infragistics.Win.Appearance
        Appearance34 = New Infragistics.Win.Appearance
        Appearance16 = New Infragistics.Win.Appearance
        Appearance20 = New Infragistics.Win.Appearance
        UltraTab4 = New Infragistics.Win.UltraWinTabControl.UltraTab
        UltraTab5 = New Infragistics.Win.UltraWinTabControl.UltraTab
        UltraTab1 = New Infragistics.Win.UltraWinTabControl.UltraTab
        UltraTab2 = New Infragistics.Win.UltraWinTabControl.UltraTab
        Appearance35 = New Infragistics.Win.Appearance
        Appearance36 = New Infragistics.Win.Appearance
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerHisto = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.optNbDonateur = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.BoutonsHisto = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdTransfertHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageSimple = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdRecherche = New Infragistics.Win.Misc.UltraButton
        Me.cmdTransferer = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdComblerTout = New Infragistics.Win.Misc.UltraButton
        Me.cmdRepriseDonateur = New Infragistics.Win.Misc.UltraButton
        Me.chkOnlyNonSoldees = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.imgRepartTS = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpCompte = New Infragistics.Win.Misc.UltraGroupBox
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.lblTitreSolde = New System.Windows.Forms.Label
        Me.lblSolde = New Infragistics.Win.Misc.UltraLabel
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTotal = New Infragistics.Win.Misc.UltraLabel
        Me.grdBeneficiaires = New VELRELIA.ControlsLook.TS_Grid
        Me.IdentiteDonateur = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.lblTitre = New System.Windows.Forms.Label
        Me.lblTitreTotal = New System.Windows.Forms.Label
        Me.BoutonsHote = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.imgRepartELRETRA = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabPageRegroupement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdPropagerMontant = New System.Windows.Forms.Button
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreMontant = New Infragistics.Win.Misc.UltraLabel
        Me.cmdRegrouper = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdRepriseDonateurRegroupement = New Infragistics.Win.Misc.UltraButton
        Me.imgEtape5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgRegroupTS = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.filterDonateurs = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdCompte = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpCompteBeneficiaire = New Infragistics.Win.Misc.UltraGroupBox
        Me.cboCompteBeneficiaire = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompteBeneficiaire = New System.Windows.Forms.Label
        Me.lblTitreSoldeBeneficiaire = New System.Windows.Forms.Label
        Me.lblSoldeBeneficiaire = New Infragistics.Win.Misc.UltraLabel
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTotalRegroupement = New Infragistics.Win.Misc.UltraLabel
        Me.grdDonateurs = New VELRELIA.ControlsLook.TS_Grid
        Me.IdentiteBeneficiaire = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.lblTitreRegroup = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlELRETRARegroupement = New System.Windows.Forms.Panel
        Me.grpCreanceBeneficiaire = New Infragistics.Win.Misc.UltraGroupBox
        Me.grdCreanceBeneficiaire = New VELRELIA.ControlsLook.TS_Grid
        Me.chkRegroupementOnlyNonSoldees = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.imgRegroupELRETRA = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabPageMultiple = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdMultiplePrendrePositif = New Infragistics.Win.Misc.UltraButton
        Me.lblTotalMultiple = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTotalMultiple = New System.Windows.Forms.Label
        Me.cmdTransfererMultiple = New VELRELIA.ControlsLook.TS_Bouton
        Me.grdMultipleHote = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsHoteMultiple = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox7 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdMultipleComblerNegatif = New Infragistics.Win.Misc.UltraButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpParamMultiple = New Infragistics.Win.Misc.UltraGroupBox
        Me.pnlELRETRAMultiple = New System.Windows.Forms.Panel
        Me.cboMultiplePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.cmdPropagerMultiplePeriode = New System.Windows.Forms.Button
        Me.lblTitreMultiplePeriode = New System.Windows.Forms.Label
        Me.cmdPropagerMultipleCompteCredit = New System.Windows.Forms.Button
        Me.cmdPropagerMultipleCompteDebit = New System.Windows.Forms.Button
        Me.cmdPropagerMultipleMontant = New System.Windows.Forms.Button
        Me.lblTitreMultipleCompteDebit = New System.Windows.Forms.Label
        Me.txtMultipleMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cboMultipleCompteDebit = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreMultipleCompteCredit = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMultipleMontant = New Infragistics.Win.Misc.UltraLabel
        Me.cboMultipleCompteCredit = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraPictureBox9 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabTransfert = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraCombo1 = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.optNbDonateur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSimple.SuspendLayout()
        CType(Me.grpCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCompte.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRegroupement.SuspendLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCompteBeneficiaire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCompteBeneficiaire.SuspendLayout()
        CType(Me.cboCompteBeneficiaire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlELRETRARegroupement.SuspendLayout()
        CType(Me.grpCreanceBeneficiaire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCreanceBeneficiaire.SuspendLayout()
        Me.tabPageMultiple.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.grpParamMultiple, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParamMultiple.SuspendLayout()
        Me.pnlELRETRAMultiple.SuspendLayout()
        CType(Me.txtMultipleMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMultipleCompteDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMultipleCompteCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabTransfert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTransfert.SuspendLayout()
        CType(Me.UltraCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabTransfert)
        Me.pnlForm.Size = New System.Drawing.Size(1012, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabTransfert, 0)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdImprimerHisto)
        Me.tabPageHistorique.Controls.Add(Me.optNbDonateur)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdTransfertHisto)
        Me.tabPageHistorique.Controls.Add(Me.tsPeriode)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(2, 34)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1008, 535)
        '
        'cmdImprimerHisto
        '
        Me.cmdImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdImprimerHisto.Location = New System.Drawing.Point(870, 247)
        Me.cmdImprimerHisto.Name = "cmdImprimerHisto"
        Me.cmdImprimerHisto.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerHisto.TabIndex = 19
        '
        'optNbDonateur
        '
        Me.optNbDonateur.BackColor = System.Drawing.Color.Transparent
        Me.optNbDonateur.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optNbDonateur.CheckedIndex = 0
        ValueListItem1.DataValue = "UnDonateur"
        ValueListItem1.DisplayText = "Afficher les transferts depuis 1 seul Donateur vers 1 ou plusieurs Bénéficiaires"
        ValueListItem2.DataValue = "PlusieursDonateurs"
        ValueListItem2.DisplayText = "Afficher les transferts depuis plusieurs Donateurs vers 1 seul Bénéficiaire"
        Me.optNbDonateur.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optNbDonateur.ItemSpacingVertical = 5
        Me.optNbDonateur.Location = New System.Drawing.Point(12, 52)
        Me.optNbDonateur.Name = "optNbDonateur"
        Me.optNbDonateur.Size = New System.Drawing.Size(766, 42)
        Me.optNbDonateur.TabIndex = 18
        Me.optNbDonateur.Text = "Afficher les transferts depuis 1 seul Donateur vers 1 ou plusieurs Bénéficiaires"
        '
        'BoutonsHisto
        '
        Me.BoutonsHisto.Ajout = False
        Me.BoutonsHisto.AjoutEnabled = False
        Me.BoutonsHisto.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHisto.Cancel = False
        Me.BoutonsHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHisto.Location = New System.Drawing.Point(870, 151)
        Me.BoutonsHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.BoutonsHisto.Modification = False
        Me.BoutonsHisto.ModificationEnabled = True
        Me.BoutonsHisto.Name = "BoutonsHisto"
        Me.BoutonsHisto.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsHisto.Suppression = True
        Me.BoutonsHisto.SuppressionEnabled = True
        Me.BoutonsHisto.TabIndex = 17
        Me.BoutonsHisto.TextAjouter = "Ajouter"
        Me.BoutonsHisto.TextAnnuler = "Annuler"
        Me.BoutonsHisto.TextModifier = "Modifier"
        Me.BoutonsHisto.TextSupprimer = "Supprimer"
        '
        'grdTransfertHisto
        '
        Me.grdTransfertHisto.ActiveCell = Nothing
        Me.grdTransfertHisto.ActiveRow = Nothing
        Me.grdTransfertHisto.AfficheAjoutPanier = False
        Me.grdTransfertHisto.AfficheAucuneDonnee = False
        Me.grdTransfertHisto.AfficheExpand = False
        Me.grdTransfertHisto.AfficheExportExcel = True
        Me.grdTransfertHisto.AfficheExportMail = False
        Me.grdTransfertHisto.AfficheImprimer = False
        Me.grdTransfertHisto.AfficheLigneActive = False
        Me.grdTransfertHisto.AfficheNbLigne = True
        Me.grdTransfertHisto.AfficheNbSelect = False
        Me.grdTransfertHisto.AfficheRecherche = True
        Me.grdTransfertHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdTransfertHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdTransfertHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTransfertHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdTransfertHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdTransfertHisto.ColonneSelect = Nothing
        Me.grdTransfertHisto.ColToSearch = Nothing
        Me.grdTransfertHisto.ColumnsSortedByValue = CType(resources.GetObject("grdTransfertHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdTransfertHisto.CreationFilter = Nothing
        Me.grdTransfertHisto.DataErrorCellAppearance = Appearance18
        Me.grdTransfertHisto.DataSource = Nothing
        Me.grdTransfertHisto.DefaultRowHeight = -1
        Me.grdTransfertHisto.ExpandDetail = True
        Me.grdTransfertHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdTransfertHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdTransfertHisto.LigneActive = 0
        Me.grdTransfertHisto.Location = New System.Drawing.Point(12, 158)
        Me.grdTransfertHisto.MarqueeText = ""
        Me.grdTransfertHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.grdTransfertHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleDetail
        Me.grdTransfertHisto.Name = "grdTransfertHisto"
        Me.grdTransfertHisto.NbSelect = 0
        Me.grdTransfertHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdTransfertHisto.RowSelectorWidth = 0
        Me.grdTransfertHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdTransfertHisto.RowSpacingBefore = -1
        Me.grdTransfertHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTransfertHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        Me.grdTransfertHisto.Size = New System.Drawing.Size(832, 365)
        Me.grdTransfertHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTransfertHisto.TabIndex = 2
        Me.grdTransfertHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdTransfertHisto.Text = "Historique des transferts"
        Me.grdTransfertHisto.ToolTipText = ""
        Me.grdTransfertHisto.UnSelectRow = True
        Me.grdTransfertHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(12, 115)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(8, 13)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(864, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des transferts"
        '
        'tabPageSimple
        '
        Me.tabPageSimple.Controls.Add(Me.cmdRecherche)
        Me.tabPageSimple.Controls.Add(Me.cmdTransferer)
        Me.tabPageSimple.Controls.Add(Me.cmdComblerTout)
        Me.tabPageSimple.Controls.Add(Me.cmdRepriseDonateur)
        Me.tabPageSimple.Controls.Add(Me.chkOnlyNonSoldees)
        Me.tabPageSimple.Controls.Add(Me.imgRepartTS)
        Me.tabPageSimple.Controls.Add(Me.grpCompte)
        Me.tabPageSimple.Controls.Add(Me.imgEtape4)
        Me.tabPageSimple.Controls.Add(Me.imgEtape2)
        Me.tabPageSimple.Controls.Add(Me.imgEtape3)
        Me.tabPageSimple.Controls.Add(Me.imgEtape1)
        Me.tabPageSimple.Controls.Add(Me.lblTotal)
        Me.tabPageSimple.Controls.Add(Me.grdBeneficiaires)
        Me.tabPageSimple.Controls.Add(Me.IdentiteDonateur)
        Me.tabPageSimple.Controls.Add(Me.lblTitre)
        Me.tabPageSimple.Controls.Add(Me.lblTitreTotal)
        Me.tabPageSimple.Controls.Add(Me.BoutonsHote)
        Me.tabPageSimple.Controls.Add(Me.imgRepartELRETRA)
        Me.tabPageSimple.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSimple.Name = "tabPageSimple"
        Me.tabPageSimple.Size = New System.Drawing.Size(1008, 535)
        '
        'cmdRecherche
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdRecherche.Appearance = Appearance3
        Me.cmdRecherche.BackColorInternal = System.Drawing.SystemColors.Control
        Me.cmdRecherche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecherche.Location = New System.Drawing.Point(778, 111)
        Me.cmdRecherche.Name = "cmdRecherche"
        Me.cmdRecherche.Size = New System.Drawing.Size(86, 27)
        Me.cmdRecherche.TabIndex = 43
        Me.cmdRecherche.Text = "Rechercher"
        '
        'cmdTransferer
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Appearance4.TextHAlignAsString = "Right"
        Me.cmdTransferer.Appearance = Appearance4
        Me.cmdTransferer.BackColor = System.Drawing.Color.Transparent
        Me.cmdTransferer.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdTransferer.Location = New System.Drawing.Point(777, 264)
        Me.cmdTransferer.Name = "cmdTransferer"
        Me.cmdTransferer.Size = New System.Drawing.Size(83, 35)
        Me.cmdTransferer.TabIndex = 41
        Me.cmdTransferer.Text = "Transférer"
        '
        'cmdComblerTout
        '
        Appearance28.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance28.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdComblerTout.Appearance = Appearance28
        Me.cmdComblerTout.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComblerTout.Location = New System.Drawing.Point(640, 75)
        Me.cmdComblerTout.Name = "cmdComblerTout"
        Me.cmdComblerTout.Size = New System.Drawing.Size(108, 30)
        Me.cmdComblerTout.TabIndex = 40
        Me.cmdComblerTout.Text = "Combler tous les soldes négatifs"
        '
        'cmdRepriseDonateur
        '
        Appearance29.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance29.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdRepriseDonateur.Appearance = Appearance29
        Me.cmdRepriseDonateur.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRepriseDonateur.Location = New System.Drawing.Point(345, 75)
        Me.cmdRepriseDonateur.Name = "cmdRepriseDonateur"
        Me.cmdRepriseDonateur.Size = New System.Drawing.Size(108, 30)
        Me.cmdRepriseDonateur.TabIndex = 17
        Me.cmdRepriseDonateur.Text = "Ajouter le donateur parmi les bénéficiaires"
        '
        'chkOnlyNonSoldees
        '
        Me.chkOnlyNonSoldees.Checked = True
        Me.chkOnlyNonSoldees.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnlyNonSoldees.Location = New System.Drawing.Point(464, 75)
        Me.chkOnlyNonSoldees.Name = "chkOnlyNonSoldees"
        Me.chkOnlyNonSoldees.Size = New System.Drawing.Size(167, 30)
        Me.chkOnlyNonSoldees.TabIndex = 37
        Me.chkOnlyNonSoldees.Text = "Proposer uniquement les créances non soldées"
        '
        'imgRepartTS
        '
        Me.imgRepartTS.BackColor = System.Drawing.Color.Transparent
        Me.imgRepartTS.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgRepartTS.Image = CType(resources.GetObject("imgRepartTS.Image"), Object)
        Me.imgRepartTS.Location = New System.Drawing.Point(5, 5)
        Me.imgRepartTS.Name = "imgRepartTS"
        Me.imgRepartTS.Size = New System.Drawing.Size(113, 68)
        Me.imgRepartTS.TabIndex = 35
        '
        'grpCompte
        '
        Me.grpCompte.Controls.Add(Me.cboCompte)
        Me.grpCompte.Controls.Add(Me.lblTitreCompte)
        Me.grpCompte.Controls.Add(Me.lblTitreSolde)
        Me.grpCompte.Controls.Add(Me.lblSolde)
        Me.grpCompte.Location = New System.Drawing.Point(43, 365)
        Me.grpCompte.Name = "grpCompte"
        Me.grpCompte.Size = New System.Drawing.Size(270, 93)
        Me.grpCompte.TabIndex = 14
        Me.grpCompte.Text = "Compte"
        Me.grpCompte.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cboCompte
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance13
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(75, 29)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(172, 23)
        Me.cboCompte.TabIndex = 1
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(18, 34)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreCompte.TabIndex = 0
        Me.lblTitreCompte.Text = "Compte"
        '
        'lblTitreSolde
        '
        Me.lblTitreSolde.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSolde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSolde.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSolde.Location = New System.Drawing.Point(18, 59)
        Me.lblTitreSolde.Name = "lblTitreSolde"
        Me.lblTitreSolde.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreSolde.TabIndex = 0
        Me.lblTitreSolde.Text = "Solde"
        '
        'lblSolde
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblSolde.Appearance = Appearance11
        Me.lblSolde.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSolde.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblSolde.Location = New System.Drawing.Point(75, 56)
        Me.lblSolde.Name = "lblSolde"
        Me.lblSolde.Size = New System.Drawing.Size(172, 22)
        Me.lblSolde.TabIndex = 0
        Me.lblSolde.Text = "0,00"
        '
        'imgEtape4
        '
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(803, 231)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape4.TabIndex = 11
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(11, 363)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 12
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(803, 72)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 9
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(10, 110)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 6
        '
        'lblTotal
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTotal.Appearance = Appearance15
        Me.lblTotal.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotal.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblTotal.Location = New System.Drawing.Point(604, 464)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(144, 21)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Text = "0"
        '
        'grdBeneficiaires
        '
        Me.grdBeneficiaires.ActiveCell = Nothing
        Me.grdBeneficiaires.ActiveRow = Nothing
        Me.grdBeneficiaires.AfficheAjoutPanier = False
        Me.grdBeneficiaires.AfficheAucuneDonnee = False
        Me.grdBeneficiaires.AfficheExpand = False
        Me.grdBeneficiaires.AfficheExportExcel = False
        Me.grdBeneficiaires.AfficheExportMail = False
        Me.grdBeneficiaires.AfficheImprimer = False
        Me.grdBeneficiaires.AfficheLigneActive = False
        Me.grdBeneficiaires.AfficheNbLigne = False
        Me.grdBeneficiaires.AfficheNbSelect = False
        Me.grdBeneficiaires.AfficheRecherche = False
        Me.grdBeneficiaires.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBeneficiaires.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBeneficiaires.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBeneficiaires.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBeneficiaires.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBeneficiaires.ColonneSelect = Nothing
        Me.grdBeneficiaires.ColToSearch = Nothing
        Me.grdBeneficiaires.ColumnsSortedByValue = CType(resources.GetObject("grdBeneficiaires.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBeneficiaires.CreationFilter = Nothing
        Me.grdBeneficiaires.DataErrorCellAppearance = Appearance1
        Me.grdBeneficiaires.DataSource = Nothing
        Me.grdBeneficiaires.DefaultRowHeight = -1
        Me.grdBeneficiaires.ExpandDetail = True
        Me.grdBeneficiaires.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBeneficiaires.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBeneficiaires.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdBeneficiaires.LigneActive = 0
        Me.grdBeneficiaires.Location = New System.Drawing.Point(345, 110)
        Me.grdBeneficiaires.MarqueeText = ""
        Me.grdBeneficiaires.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.grdBeneficiaires.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleDetail
        Me.grdBeneficiaires.Name = "grdBeneficiaires"
        Me.grdBeneficiaires.NbSelect = 0
        Me.grdBeneficiaires.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBeneficiaires.RowSelectorWidth = 0
        Me.grdBeneficiaires.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBeneficiaires.RowSpacingBefore = -1
        Me.grdBeneficiaires.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBeneficiaires.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdBeneficiaires.Size = New System.Drawing.Size(403, 348)
        Me.grdBeneficiaires.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBeneficiaires.TabIndex = 15
        Me.grdBeneficiaires.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBeneficiaires.Text = "Bénéficiaires"
        Me.grdBeneficiaires.ToolTipText = ""
        Me.grdBeneficiaires.UnSelectRow = True
        Me.grdBeneficiaires.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'IdentiteDonateur
        '
        Me.IdentiteDonateur.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.IdentiteDonateur.Hote_Id = -1
        Me.IdentiteDonateur.Location = New System.Drawing.Point(43, 110)
        Me.IdentiteDonateur.Name = "IdentiteDonateur"
        Me.IdentiteDonateur.Size = New System.Drawing.Size(270, 240)
        Me.IdentiteDonateur.TabIndex = 13
        Me.IdentiteDonateur.Titre = "Donateur"
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(125, 15)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(739, 53)
        Me.lblTitre.TabIndex = 8
        Me.lblTitre.Text = "Transfert depuis 1 seul Donateur vers 1 ou plusieurs Bénéficiaires"
        '
        'lblTitreTotal
        '
        Me.lblTitreTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotal.Location = New System.Drawing.Point(558, 467)
        Me.lblTitreTotal.Name = "lblTitreTotal"
        Me.lblTitreTotal.Size = New System.Drawing.Size(51, 16)
        Me.lblTitreTotal.TabIndex = 10
        Me.lblTitreTotal.Text = "Total"
        '
        'BoutonsHote
        '
        Me.BoutonsHote.Ajout = True
        Me.BoutonsHote.AjoutEnabled = True
        Me.BoutonsHote.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHote.Cancel = False
        Me.BoutonsHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHote.Location = New System.Drawing.Point(782, 138)
        Me.BoutonsHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.BoutonsHote.Modification = False
        Me.BoutonsHote.ModificationEnabled = True
        Me.BoutonsHote.Name = "BoutonsHote"
        Me.BoutonsHote.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsHote.Suppression = True
        Me.BoutonsHote.SuppressionEnabled = True
        Me.BoutonsHote.TabIndex = 16
        Me.BoutonsHote.TextAjouter = "Ajouter"
        Me.BoutonsHote.TextAnnuler = "Annuler"
        Me.BoutonsHote.TextModifier = "Modifier"
        Me.BoutonsHote.TextSupprimer = "Supprimer"
        '
        'imgRepartELRETRA
        '
        Me.imgRepartELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.imgRepartELRETRA.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgRepartELRETRA.Image = CType(resources.GetObject("imgRepartELRETRA.Image"), Object)
        Me.imgRepartELRETRA.Location = New System.Drawing.Point(5, 5)
        Me.imgRepartELRETRA.Name = "imgRepartELRETRA"
        Me.imgRepartELRETRA.Size = New System.Drawing.Size(113, 68)
        Me.imgRepartELRETRA.TabIndex = 38
        Me.imgRepartELRETRA.Visible = False
        '
        'tabPageRegroupement
        '
        Me.tabPageRegroupement.Controls.Add(Me.cmdPropagerMontant)
        Me.tabPageRegroupement.Controls.Add(Me.txtMontant)
        Me.tabPageRegroupement.Controls.Add(Me.lblTitreMontant)
        Me.tabPageRegroupement.Controls.Add(Me.cmdRegrouper)
        Me.tabPageRegroupement.Controls.Add(Me.cmdRepriseDonateurRegroupement)
        Me.tabPageRegroupement.Controls.Add(Me.imgEtape5)
        Me.tabPageRegroupement.Controls.Add(Me.imgRegroupTS)
        Me.tabPageRegroupement.Controls.Add(Me.cmdAppliquer)
        Me.tabPageRegroupement.Controls.Add(Me.filterDonateurs)
        Me.tabPageRegroupement.Controls.Add(Me.grdCompte)
        Me.tabPageRegroupement.Controls.Add(Me.grpCompteBeneficiaire)
        Me.tabPageRegroupement.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageRegroupement.Controls.Add(Me.UltraPictureBox2)
        Me.tabPageRegroupement.Controls.Add(Me.UltraPictureBox3)
        Me.tabPageRegroupement.Controls.Add(Me.UltraPictureBox4)
        Me.tabPageRegroupement.Controls.Add(Me.lblTotalRegroupement)
        Me.tabPageRegroupement.Controls.Add(Me.grdDonateurs)
        Me.tabPageRegroupement.Controls.Add(Me.IdentiteBeneficiaire)
        Me.tabPageRegroupement.Controls.Add(Me.lblTitreRegroup)
        Me.tabPageRegroupement.Controls.Add(Me.Label6)
        Me.tabPageRegroupement.Controls.Add(Me.pnlELRETRARegroupement)
        Me.tabPageRegroupement.Controls.Add(Me.imgRegroupELRETRA)
        Me.tabPageRegroupement.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRegroupement.Name = "tabPageRegroupement"
        Me.tabPageRegroupement.Size = New System.Drawing.Size(1008, 535)
        '
        'cmdPropagerMontant
        '
        Me.cmdPropagerMontant.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMontant.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMontant.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMontant.Image = CType(resources.GetObject("cmdPropagerMontant.Image"), System.Drawing.Image)
        Me.cmdPropagerMontant.Location = New System.Drawing.Point(516, 247)
        Me.cmdPropagerMontant.Name = "cmdPropagerMontant"
        Me.cmdPropagerMontant.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMontant.TabIndex = 49
        Me.ToolTip.SetToolTip(Me.cmdPropagerMontant, "Propage le montant sur tous les hôtes, de tous leurs comptes sélectionnés")
        Me.cmdPropagerMontant.UseVisualStyleBackColor = False
        '
        'txtMontant
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance2
        Me.txtMontant.FormatString = ""
        Me.txtMontant.Location = New System.Drawing.Point(440, 248)
        Me.txtMontant.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontant.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtMontant.Size = New System.Drawing.Size(74, 22)
        Me.txtMontant.TabIndex = 48
        '
        'lblTitreMontant
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreMontant.Appearance = Appearance12
        Me.lblTitreMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMontant.Location = New System.Drawing.Point(386, 252)
        Me.lblTitreMontant.Name = "lblTitreMontant"
        Me.lblTitreMontant.Size = New System.Drawing.Size(52, 16)
        Me.lblTitreMontant.TabIndex = 47
        Me.lblTitreMontant.Text = "Montant"
        '
        'cmdRegrouper
        '
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Appearance14.TextHAlignAsString = "Right"
        Me.cmdRegrouper.Appearance = Appearance14
        Me.cmdRegrouper.BackColor = System.Drawing.Color.Transparent
        Me.cmdRegrouper.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdRegrouper.Location = New System.Drawing.Point(692, 489)
        Me.cmdRegrouper.Name = "cmdRegrouper"
        Me.cmdRegrouper.Size = New System.Drawing.Size(83, 35)
        Me.cmdRegrouper.TabIndex = 46
        Me.cmdRegrouper.Text = "Transférer"
        '
        'cmdRepriseDonateurRegroupement
        '
        Appearance26.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance26.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdRepriseDonateurRegroupement.Appearance = Appearance26
        Me.cmdRepriseDonateurRegroupement.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRepriseDonateurRegroupement.Location = New System.Drawing.Point(593, 54)
        Me.cmdRepriseDonateurRegroupement.Name = "cmdRepriseDonateurRegroupement"
        Me.cmdRepriseDonateurRegroupement.Size = New System.Drawing.Size(140, 28)
        Me.cmdRepriseDonateurRegroupement.TabIndex = 45
        Me.cmdRepriseDonateurRegroupement.Text = "Utiliser le donateur sélectionné en tant que bénéficiaire"
        '
        'imgEtape5
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape5.Appearance = Appearance5
        Me.imgEtape5.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape5.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape5.Image = CType(resources.GetObject("imgEtape5.Image"), Object)
        Me.imgEtape5.Location = New System.Drawing.Point(653, 491)
        Me.imgEtape5.Name = "imgEtape5"
        Me.imgEtape5.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape5.TabIndex = 40
        '
        'imgRegroupTS
        '
        Me.imgRegroupTS.BackColor = System.Drawing.Color.Transparent
        Me.imgRegroupTS.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgRegroupTS.Image = CType(resources.GetObject("imgRegroupTS.Image"), Object)
        Me.imgRegroupTS.Location = New System.Drawing.Point(5, 5)
        Me.imgRegroupTS.Name = "imgRegroupTS"
        Me.imgRegroupTS.Size = New System.Drawing.Size(113, 68)
        Me.imgRegroupTS.TabIndex = 34
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(41, 269)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 33
        '
        'filterDonateurs
        '
        Me.filterDonateurs.Appli = VELRELIA.Global.Appli.TSCompta
        Me.filterDonateurs.BackColor = System.Drawing.Color.Transparent
        Me.filterDonateurs.Checked = False
        Me.filterDonateurs.DateDebut = New Date(CType(0, Long))
        Me.filterDonateurs.DateFin = New Date(CType(0, Long))
        Me.filterDonateurs.Detail = True
        Me.filterDonateurs.Etab_Id = 0
        Me.filterDonateurs.FicheBloque = False
        Me.filterDonateurs.FicheCache = False
        Me.filterDonateurs.FicheSupprime = False
        Me.filterDonateurs.Fichier = Nothing
        Me.filterDonateurs.FiltreBorne = False
        Me.filterDonateurs.FiltreFicheBloque = False
        Me.filterDonateurs.FiltreFicheCache = False
        Me.filterDonateurs.FiltreFicheSupprime = False
        Me.filterDonateurs.FiltreHistorique = False
        Me.filterDonateurs.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDonateurs.Location = New System.Drawing.Point(42, 244)
        Me.filterDonateurs.Name = "filterDonateurs"
        Me.filterDonateurs.Size = New System.Drawing.Size(152, 25)
        Me.filterDonateurs.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterDonateurs.TabIndex = 32
        Me.filterDonateurs.WhereValue = ""
        '
        'grdCompte
        '
        Me.grdCompte.AfficheAjoutPanier = False
        Me.grdCompte.AfficheExpand = False
        Me.grdCompte.AfficheExportExcel = False
        Me.grdCompte.AfficheNbLigne = False
        Me.grdCompte.AfficheNbSelect = False
        Me.grdCompte.AfficheRecherche = False
        Me.grdCompte.Appli = VELRELIA.Global.Appli.Standard
        Me.grdCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompte.DataSource = Nothing
        Me.grdCompte.Etab = 0
        Me.grdCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.FontData.Name = "Tahoma"
        Appearance6.FontData.SizeInPoints = 8.0!
        Appearance6.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance6.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdCompte.HeaderAppearance = Appearance6
        Me.grdCompte.HeaderFontData = Appearance6.FontData
        Me.grdCompte.Location = New System.Drawing.Point(42, 88)
        Me.grdCompte.MarqueeText = ""
        Me.grdCompte.Name = "grdCompte"
        Me.grdCompte.Size = New System.Drawing.Size(371, 140)
        Me.grdCompte.TabIndex = 30
        Me.grdCompte.TextGrid = "Comptes à prélever"
        Me.grdCompte.Valeur = ""
        Me.grdCompte.ValeurArray = CType(resources.GetObject("grdCompte.ValeurArray"), System.Collections.ArrayList)
        '
        'grpCompteBeneficiaire
        '
        Me.grpCompteBeneficiaire.Controls.Add(Me.cboCompteBeneficiaire)
        Me.grpCompteBeneficiaire.Controls.Add(Me.lblTitreCompteBeneficiaire)
        Me.grpCompteBeneficiaire.Controls.Add(Me.lblTitreSoldeBeneficiaire)
        Me.grpCompteBeneficiaire.Controls.Add(Me.lblSoldeBeneficiaire)
        Me.grpCompteBeneficiaire.Location = New System.Drawing.Point(593, 366)
        Me.grpCompteBeneficiaire.Name = "grpCompteBeneficiaire"
        Me.grpCompteBeneficiaire.Size = New System.Drawing.Size(270, 93)
        Me.grpCompteBeneficiaire.TabIndex = 26
        Me.grpCompteBeneficiaire.Text = "Compte à créditer"
        Me.grpCompteBeneficiaire.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cboCompteBeneficiaire
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompteBeneficiaire.Appearance = Appearance9
        Me.cboCompteBeneficiaire.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompteBeneficiaire.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompteBeneficiaire.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCompteBeneficiaire.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompteBeneficiaire.Location = New System.Drawing.Point(75, 29)
        Me.cboCompteBeneficiaire.Name = "cboCompteBeneficiaire"
        Me.cboCompteBeneficiaire.Size = New System.Drawing.Size(172, 23)
        Me.cboCompteBeneficiaire.TabIndex = 1
        '
        'lblTitreCompteBeneficiaire
        '
        Me.lblTitreCompteBeneficiaire.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompteBeneficiaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompteBeneficiaire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompteBeneficiaire.Location = New System.Drawing.Point(18, 34)
        Me.lblTitreCompteBeneficiaire.Name = "lblTitreCompteBeneficiaire"
        Me.lblTitreCompteBeneficiaire.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreCompteBeneficiaire.TabIndex = 0
        Me.lblTitreCompteBeneficiaire.Text = "Compte"
        '
        'lblTitreSoldeBeneficiaire
        '
        Me.lblTitreSoldeBeneficiaire.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSoldeBeneficiaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSoldeBeneficiaire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSoldeBeneficiaire.Location = New System.Drawing.Point(18, 59)
        Me.lblTitreSoldeBeneficiaire.Name = "lblTitreSoldeBeneficiaire"
        Me.lblTitreSoldeBeneficiaire.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreSoldeBeneficiaire.TabIndex = 0
        Me.lblTitreSoldeBeneficiaire.Text = "Solde"
        '
        'lblSoldeBeneficiaire
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblSoldeBeneficiaire.Appearance = Appearance10
        Me.lblSoldeBeneficiaire.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSoldeBeneficiaire.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblSoldeBeneficiaire.Location = New System.Drawing.Point(75, 56)
        Me.lblSoldeBeneficiaire.Name = "lblSoldeBeneficiaire"
        Me.lblSoldeBeneficiaire.Size = New System.Drawing.Size(172, 22)
        Me.lblSoldeBeneficiaire.TabIndex = 0
        Me.lblSoldeBeneficiaire.Text = "0,00"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(554, 367)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox1.TabIndex = 23
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(3, 276)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox2.TabIndex = 24
        '
        'UltraPictureBox3
        '
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(554, 88)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox3.TabIndex = 21
        '
        'UltraPictureBox4
        '
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(3, 88)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox4.TabIndex = 18
        '
        'lblTotalRegroupement
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTotalRegroupement.Appearance = Appearance7
        Me.lblTotalRegroupement.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalRegroupement.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblTotalRegroupement.Location = New System.Drawing.Point(392, 504)
        Me.lblTotalRegroupement.Name = "lblTotalRegroupement"
        Me.lblTotalRegroupement.Size = New System.Drawing.Size(144, 21)
        Me.lblTotalRegroupement.TabIndex = 19
        Me.lblTotalRegroupement.Text = "0"
        '
        'grdDonateurs
        '
        Me.grdDonateurs.ActiveCell = Nothing
        Me.grdDonateurs.ActiveRow = Nothing
        Me.grdDonateurs.AfficheAjoutPanier = False
        Me.grdDonateurs.AfficheAucuneDonnee = False
        Me.grdDonateurs.AfficheExpand = True
        Me.grdDonateurs.AfficheExportExcel = False
        Me.grdDonateurs.AfficheExportMail = False
        Me.grdDonateurs.AfficheImprimer = False
        Me.grdDonateurs.AfficheLigneActive = False
        Me.grdDonateurs.AfficheNbLigne = False
        Me.grdDonateurs.AfficheNbSelect = False
        Me.grdDonateurs.AfficheRecherche = True
        Me.grdDonateurs.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdDonateurs.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdDonateurs.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDonateurs.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdDonateurs.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdDonateurs.ColonneSelect = Nothing
        Me.grdDonateurs.ColToSearch = Nothing
        Me.grdDonateurs.ColumnsSortedByValue = CType(resources.GetObject("grdDonateurs.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDonateurs.CreationFilter = Nothing
        Me.grdDonateurs.DataErrorCellAppearance = Appearance8
        Me.grdDonateurs.DataSource = Nothing
        Me.grdDonateurs.DefaultRowHeight = -1
        Me.grdDonateurs.ExpandDetail = True
        Me.grdDonateurs.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdDonateurs.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdDonateurs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDonateurs.LigneActive = 0
        Me.grdDonateurs.Location = New System.Drawing.Point(42, 276)
        Me.grdDonateurs.MarqueeText = ""
        Me.grdDonateurs.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.grdDonateurs.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleDetail
        Me.grdDonateurs.Name = "grdDonateurs"
        Me.grdDonateurs.NbSelect = 0
        Me.grdDonateurs.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDonateurs.RowSelectorWidth = 0
        Me.grdDonateurs.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdDonateurs.RowSpacingBefore = -1
        Me.grdDonateurs.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDonateurs.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdDonateurs.Size = New System.Drawing.Size(494, 222)
        Me.grdDonateurs.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDonateurs.TabIndex = 27
        Me.grdDonateurs.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDonateurs.ToolTipText = ""
        Me.grdDonateurs.UnSelectRow = True
        Me.grdDonateurs.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'IdentiteBeneficiaire
        '
        Me.IdentiteBeneficiaire.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.IdentiteBeneficiaire.Hote_Id = -1
        Me.IdentiteBeneficiaire.Location = New System.Drawing.Point(593, 88)
        Me.IdentiteBeneficiaire.Name = "IdentiteBeneficiaire"
        Me.IdentiteBeneficiaire.Size = New System.Drawing.Size(270, 240)
        Me.IdentiteBeneficiaire.TabIndex = 25
        Me.IdentiteBeneficiaire.Titre = "Bénéficiaire"
        '
        'lblTitreRegroup
        '
        Me.lblTitreRegroup.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreRegroup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRegroup.Location = New System.Drawing.Point(125, 15)
        Me.lblTitreRegroup.Name = "lblTitreRegroup"
        Me.lblTitreRegroup.Size = New System.Drawing.Size(733, 58)
        Me.lblTitreRegroup.TabIndex = 20
        Me.lblTitreRegroup.Text = "Transfert depuis plusieurs Donateurs vers 1 seul Bénéficiaire"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(346, 507)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 16)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Total"
        '
        'pnlELRETRARegroupement
        '
        Me.pnlELRETRARegroupement.Controls.Add(Me.grpCreanceBeneficiaire)
        Me.pnlELRETRARegroupement.Controls.Add(Me.chkRegroupementOnlyNonSoldees)
        Me.pnlELRETRARegroupement.Location = New System.Drawing.Point(590, 333)
        Me.pnlELRETRARegroupement.Name = "pnlELRETRARegroupement"
        Me.pnlELRETRARegroupement.Size = New System.Drawing.Size(275, 152)
        Me.pnlELRETRARegroupement.TabIndex = 43
        Me.pnlELRETRARegroupement.Visible = False
        '
        'grpCreanceBeneficiaire
        '
        Me.grpCreanceBeneficiaire.Controls.Add(Me.grdCreanceBeneficiaire)
        Me.grpCreanceBeneficiaire.Location = New System.Drawing.Point(3, 30)
        Me.grpCreanceBeneficiaire.Name = "grpCreanceBeneficiaire"
        Me.grpCreanceBeneficiaire.Size = New System.Drawing.Size(270, 119)
        Me.grpCreanceBeneficiaire.TabIndex = 41
        Me.grpCreanceBeneficiaire.Text = "Créance"
        Me.grpCreanceBeneficiaire.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'grdCreanceBeneficiaire
        '
        Me.grdCreanceBeneficiaire.ActiveCell = Nothing
        Me.grdCreanceBeneficiaire.ActiveRow = Nothing
        Me.grdCreanceBeneficiaire.AfficheAjoutPanier = False
        Me.grdCreanceBeneficiaire.AfficheAucuneDonnee = False
        Me.grdCreanceBeneficiaire.AfficheExpand = False
        Me.grdCreanceBeneficiaire.AfficheExportExcel = False
        Me.grdCreanceBeneficiaire.AfficheExportMail = False
        Me.grdCreanceBeneficiaire.AfficheImprimer = False
        Me.grdCreanceBeneficiaire.AfficheLigneActive = False
        Me.grdCreanceBeneficiaire.AfficheNbLigne = False
        Me.grdCreanceBeneficiaire.AfficheNbSelect = False
        Me.grdCreanceBeneficiaire.AfficheRecherche = False
        Me.grdCreanceBeneficiaire.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdCreanceBeneficiaire.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdCreanceBeneficiaire.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCreanceBeneficiaire.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCreanceBeneficiaire.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdCreanceBeneficiaire.ColonneSelect = Nothing
        Me.grdCreanceBeneficiaire.ColToSearch = Nothing
        Me.grdCreanceBeneficiaire.ColumnsSortedByValue = CType(resources.GetObject("grdCreanceBeneficiaire.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreanceBeneficiaire.CreationFilter = Nothing
        Me.grdCreanceBeneficiaire.DataErrorCellAppearance = Appearance30
        Me.grdCreanceBeneficiaire.DataSource = Nothing
        Me.grdCreanceBeneficiaire.DefaultRowHeight = -1
        Me.grdCreanceBeneficiaire.ExpandDetail = True
        Me.grdCreanceBeneficiaire.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdCreanceBeneficiaire.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdCreanceBeneficiaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCreanceBeneficiaire.LigneActive = 0
        Me.grdCreanceBeneficiaire.Location = New System.Drawing.Point(5, 22)
        Me.grdCreanceBeneficiaire.MarqueeText = ""
        Me.grdCreanceBeneficiaire.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.grdCreanceBeneficiaire.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleDetail
        Me.grdCreanceBeneficiaire.Name = "grdCreanceBeneficiaire"
        Me.grdCreanceBeneficiaire.NbSelect = 0
        Me.grdCreanceBeneficiaire.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreanceBeneficiaire.RowSelectorWidth = 0
        Me.grdCreanceBeneficiaire.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdCreanceBeneficiaire.RowSpacingBefore = -1
        Me.grdCreanceBeneficiaire.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreanceBeneficiaire.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdCreanceBeneficiaire.Size = New System.Drawing.Size(260, 92)
        Me.grdCreanceBeneficiaire.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreanceBeneficiaire.TabIndex = 37
        Me.grdCreanceBeneficiaire.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreanceBeneficiaire.ToolTipText = ""
        Me.grdCreanceBeneficiaire.UnSelectRow = True
        Me.grdCreanceBeneficiaire.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'chkRegroupementOnlyNonSoldees
        '
        Me.chkRegroupementOnlyNonSoldees.Checked = True
        Me.chkRegroupementOnlyNonSoldees.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRegroupementOnlyNonSoldees.Location = New System.Drawing.Point(3, 4)
        Me.chkRegroupementOnlyNonSoldees.Name = "chkRegroupementOnlyNonSoldees"
        Me.chkRegroupementOnlyNonSoldees.Size = New System.Drawing.Size(245, 20)
        Me.chkRegroupementOnlyNonSoldees.TabIndex = 42
        Me.chkRegroupementOnlyNonSoldees.Text = "Uniquement les créances non soldées"
        '
        'imgRegroupELRETRA
        '
        Me.imgRegroupELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.imgRegroupELRETRA.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgRegroupELRETRA.Image = CType(resources.GetObject("imgRegroupELRETRA.Image"), Object)
        Me.imgRegroupELRETRA.Location = New System.Drawing.Point(5, 5)
        Me.imgRegroupELRETRA.Name = "imgRegroupELRETRA"
        Me.imgRegroupELRETRA.Size = New System.Drawing.Size(113, 68)
        Me.imgRegroupELRETRA.TabIndex = 44
        Me.imgRegroupELRETRA.Visible = False
        '
        'tabPageMultiple
        '
        Me.tabPageMultiple.Controls.Add(Me.cmdMultiplePrendrePositif)
        Me.tabPageMultiple.Controls.Add(Me.lblTotalMultiple)
        Me.tabPageMultiple.Controls.Add(Me.lblTitreTotalMultiple)
        Me.tabPageMultiple.Controls.Add(Me.cmdTransfererMultiple)
        Me.tabPageMultiple.Controls.Add(Me.grdMultipleHote)
        Me.tabPageMultiple.Controls.Add(Me.BoutonsHoteMultiple)
        Me.tabPageMultiple.Controls.Add(Me.UltraPictureBox5)
        Me.tabPageMultiple.Controls.Add(Me.UltraPictureBox7)
        Me.tabPageMultiple.Controls.Add(Me.UltraPictureBox6)
        Me.tabPageMultiple.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageMultiple.Controls.Add(Me.cmdMultipleComblerNegatif)
        Me.tabPageMultiple.Controls.Add(Me.Label4)
        Me.tabPageMultiple.Controls.Add(Me.grpParamMultiple)
        Me.tabPageMultiple.Controls.Add(Me.UltraPictureBox9)
        Me.tabPageMultiple.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageMultiple.Name = "tabPageMultiple"
        Me.tabPageMultiple.Size = New System.Drawing.Size(1008, 535)
        '
        'cmdMultiplePrendrePositif
        '
        Appearance19.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance19.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdMultiplePrendrePositif.Appearance = Appearance19
        Me.cmdMultiplePrendrePositif.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiplePrendrePositif.Location = New System.Drawing.Point(678, 187)
        Me.cmdMultiplePrendrePositif.Name = "cmdMultiplePrendrePositif"
        Me.cmdMultiplePrendrePositif.Size = New System.Drawing.Size(108, 30)
        Me.cmdMultiplePrendrePositif.TabIndex = 53
        Me.cmdMultiplePrendrePositif.Text = "Transférer uniquement les soldes positifs"
        Me.ToolTip.SetToolTip(Me.cmdMultiplePrendrePositif, "Seuls les comptes à débiter ayant un solde positif feront" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'objet d'un transfert de l'intégralité de leur s" & _
                "olde.")
        '
        'lblTotalMultiple
        '
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance22.TextHAlignAsString = "Right"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblTotalMultiple.Appearance = Appearance22
        Me.lblTotalMultiple.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTotalMultiple.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblTotalMultiple.Location = New System.Drawing.Point(914, 402)
        Me.lblTotalMultiple.Name = "lblTotalMultiple"
        Me.lblTotalMultiple.Size = New System.Drawing.Size(83, 21)
        Me.lblTotalMultiple.TabIndex = 51
        Me.lblTotalMultiple.Text = "0"
        '
        'lblTitreTotalMultiple
        '
        Me.lblTitreTotalMultiple.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTotalMultiple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTotalMultiple.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalMultiple.Location = New System.Drawing.Point(911, 383)
        Me.lblTitreTotalMultiple.Name = "lblTitreTotalMultiple"
        Me.lblTitreTotalMultiple.Size = New System.Drawing.Size(51, 16)
        Me.lblTitreTotalMultiple.TabIndex = 52
        Me.lblTitreTotalMultiple.Text = "Total"
        '
        'cmdTransfererMultiple
        '
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        Appearance25.TextHAlignAsString = "Right"
        Me.cmdTransfererMultiple.Appearance = Appearance25
        Me.cmdTransfererMultiple.BackColor = System.Drawing.Color.Transparent
        Me.cmdTransfererMultiple.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdTransfererMultiple.Location = New System.Drawing.Point(914, 484)
        Me.cmdTransfererMultiple.Name = "cmdTransfererMultiple"
        Me.cmdTransfererMultiple.Size = New System.Drawing.Size(83, 35)
        Me.cmdTransfererMultiple.TabIndex = 49
        Me.cmdTransfererMultiple.Text = "Transférer"
        '
        'grdMultipleHote
        '
        Me.grdMultipleHote.ActiveCell = Nothing
        Me.grdMultipleHote.ActiveRow = Nothing
        Me.grdMultipleHote.AfficheAjoutPanier = False
        Me.grdMultipleHote.AfficheAucuneDonnee = False
        Me.grdMultipleHote.AfficheExpand = False
        Me.grdMultipleHote.AfficheExportExcel = True
        Me.grdMultipleHote.AfficheExportMail = False
        Me.grdMultipleHote.AfficheImprimer = False
        Me.grdMultipleHote.AfficheLigneActive = False
        Me.grdMultipleHote.AfficheNbLigne = True
        Me.grdMultipleHote.AfficheNbSelect = False
        Me.grdMultipleHote.AfficheRecherche = True
        Me.grdMultipleHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdMultipleHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdMultipleHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMultipleHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMultipleHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdMultipleHote.ColonneSelect = Nothing
        Me.grdMultipleHote.ColToSearch = Nothing
        Me.grdMultipleHote.ColumnsSortedByValue = CType(resources.GetObject("grdMultipleHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMultipleHote.CreationFilter = Nothing
        Me.grdMultipleHote.DataErrorCellAppearance = Appearance17
        Me.grdMultipleHote.DataSource = Nothing
        Me.grdMultipleHote.DefaultRowHeight = -1
        Me.grdMultipleHote.ExpandDetail = True
        Me.grdMultipleHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMultipleHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMultipleHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMultipleHote.LigneActive = 0
        Me.grdMultipleHote.Location = New System.Drawing.Point(11, 223)
        Me.grdMultipleHote.MarqueeText = ""
        Me.grdMultipleHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.grdMultipleHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SimpleDetail
        Me.grdMultipleHote.Name = "grdMultipleHote"
        Me.grdMultipleHote.NbSelect = 0
        Me.grdMultipleHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMultipleHote.RowSelectorWidth = 0
        Me.grdMultipleHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdMultipleHote.RowSpacingBefore = -1
        Me.grdMultipleHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMultipleHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdMultipleHote.Size = New System.Drawing.Size(889, 296)
        Me.grdMultipleHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMultipleHote.TabIndex = 47
        Me.grdMultipleHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMultipleHote.ToolTipText = ""
        Me.grdMultipleHote.UnSelectRow = True
        Me.grdMultipleHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'BoutonsHoteMultiple
        '
        Me.BoutonsHoteMultiple.Ajout = True
        Me.BoutonsHoteMultiple.AjoutEnabled = True
        Me.BoutonsHoteMultiple.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteMultiple.Cancel = False
        Me.BoutonsHoteMultiple.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHoteMultiple.Location = New System.Drawing.Point(917, 255)
        Me.BoutonsHoteMultiple.ModeEdit = VELRELIA.ControlsLook.ModeEdit.View
        Me.BoutonsHoteMultiple.Modification = False
        Me.BoutonsHoteMultiple.ModificationEnabled = True
        Me.BoutonsHoteMultiple.Name = "BoutonsHoteMultiple"
        Me.BoutonsHoteMultiple.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsHoteMultiple.Suppression = True
        Me.BoutonsHoteMultiple.SuppressionEnabled = True
        Me.BoutonsHoteMultiple.TabIndex = 45
        Me.BoutonsHoteMultiple.TextAjouter = "Ajouter"
        Me.BoutonsHoteMultiple.TextAnnuler = "Annuler"
        Me.BoutonsHoteMultiple.TextModifier = "Modifier"
        Me.BoutonsHoteMultiple.TextSupprimer = "Supprimer"
        '
        'UltraPictureBox5
        '
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(940, 223)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox5.TabIndex = 46
        '
        'UltraPictureBox7
        '
        Me.UltraPictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox7.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox7.Image = CType(resources.GetObject("UltraPictureBox7.Image"), Object)
        Me.UltraPictureBox7.Location = New System.Drawing.Point(3, 88)
        Me.UltraPictureBox7.Name = "UltraPictureBox7"
        Me.UltraPictureBox7.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox7.TabIndex = 44
        '
        'UltraPictureBox6
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.Appearance = Appearance21
        Me.UltraPictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox6.Image = CType(resources.GetObject("UltraPictureBox6.Image"), Object)
        Me.UltraPictureBox6.Location = New System.Drawing.Point(603, 77)
        Me.UltraPictureBox6.Name = "UltraPictureBox6"
        Me.UltraPictureBox6.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox6.TabIndex = 43
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(586, 88)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(357, 69)
        Me.UltraGroupBox1.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(20, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(318, 49)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Un transfert groupé permet de générer un " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "même type de tran" & _
            "sfert pour un ensemble d'individus." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdMultipleComblerNegatif
        '
        Appearance27.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance27.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdMultipleComblerNegatif.Appearance = Appearance27
        Me.cmdMultipleComblerNegatif.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultipleComblerNegatif.Location = New System.Drawing.Point(792, 187)
        Me.cmdMultipleComblerNegatif.Name = "cmdMultipleComblerNegatif"
        Me.cmdMultipleComblerNegatif.Size = New System.Drawing.Size(108, 30)
        Me.cmdMultipleComblerNegatif.TabIndex = 41
        Me.cmdMultipleComblerNegatif.Text = "Combler uniquement les soldes négatifs"
        Me.ToolTip.SetToolTip(Me.cmdMultipleComblerNegatif, "Seuls les destinations à solde négatif feront" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'objet d'un" & _
                " transfert à hauteur de leur solde négatif.")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(125, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(739, 53)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Transferts groupés de plusieurs personnes vers elles-même"
        '
        'grpParamMultiple
        '
        Me.grpParamMultiple.Controls.Add(Me.pnlELRETRAMultiple)
        Me.grpParamMultiple.Controls.Add(Me.cmdPropagerMultipleCompteCredit)
        Me.grpParamMultiple.Controls.Add(Me.cmdPropagerMultipleCompteDebit)
        Me.grpParamMultiple.Controls.Add(Me.cmdPropagerMultipleMontant)
        Me.grpParamMultiple.Controls.Add(Me.lblTitreMultipleCompteDebit)
        Me.grpParamMultiple.Controls.Add(Me.txtMultipleMontant)
        Me.grpParamMultiple.Controls.Add(Me.cboMultipleCompteDebit)
        Me.grpParamMultiple.Controls.Add(Me.lblTitreMultipleCompteCredit)
        Me.grpParamMultiple.Controls.Add(Me.lblTitreMultipleMontant)
        Me.grpParamMultiple.Controls.Add(Me.cboMultipleCompteCredit)
        Me.grpParamMultiple.Location = New System.Drawing.Point(42, 88)
        Me.grpParamMultiple.Name = "grpParamMultiple"
        Me.grpParamMultiple.Size = New System.Drawing.Size(408, 120)
        Me.grpParamMultiple.TabIndex = 7
        Me.grpParamMultiple.Text = "Paramètres communs"
        Me.grpParamMultiple.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'pnlELRETRAMultiple
        '
        Me.pnlELRETRAMultiple.BackColor = System.Drawing.Color.Transparent
        Me.pnlELRETRAMultiple.Controls.Add(Me.cboMultiplePeriode)
        Me.pnlELRETRAMultiple.Controls.Add(Me.cmdPropagerMultiplePeriode)
        Me.pnlELRETRAMultiple.Controls.Add(Me.lblTitreMultiplePeriode)
        Me.pnlELRETRAMultiple.Location = New System.Drawing.Point(10, 54)
        Me.pnlELRETRAMultiple.Name = "pnlELRETRAMultiple"
        Me.pnlELRETRAMultiple.Size = New System.Drawing.Size(392, 29)
        Me.pnlELRETRAMultiple.TabIndex = 50
        Me.pnlELRETRAMultiple.Visible = False
        '
        'cboMultiplePeriode
        '
        Me.cboMultiplePeriode.ActiveRow = Nothing
        Me.cboMultiplePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboMultiplePeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboMultiplePeriode.Location = New System.Drawing.Point(125, 3)
        Me.cboMultiplePeriode.Name = "cboMultiplePeriode"
        Me.cboMultiplePeriode.SelectedRow = Nothing
        Me.cboMultiplePeriode.Size = New System.Drawing.Size(230, 23)
        Me.cboMultiplePeriode.TabIndex = 47
        Me.cboMultiplePeriode.Value = Nothing
        '
        'cmdPropagerMultiplePeriode
        '
        Me.cmdPropagerMultiplePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultiplePeriode.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMultiplePeriode.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMultiplePeriode.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultiplePeriode.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultiplePeriode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMultiplePeriode.Image = CType(resources.GetObject("cmdPropagerMultiplePeriode.Image"), System.Drawing.Image)
        Me.cmdPropagerMultiplePeriode.Location = New System.Drawing.Point(361, 3)
        Me.cmdPropagerMultiplePeriode.Name = "cmdPropagerMultiplePeriode"
        Me.cmdPropagerMultiplePeriode.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMultiplePeriode.TabIndex = 49
        Me.cmdPropagerMultiplePeriode.UseVisualStyleBackColor = False
        '
        'lblTitreMultiplePeriode
        '
        Me.lblTitreMultiplePeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMultiplePeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMultiplePeriode.Location = New System.Drawing.Point(3, 9)
        Me.lblTitreMultiplePeriode.Name = "lblTitreMultiplePeriode"
        Me.lblTitreMultiplePeriode.Size = New System.Drawing.Size(99, 16)
        Me.lblTitreMultiplePeriode.TabIndex = 48
        Me.lblTitreMultiplePeriode.Text = "Période scolaire"
        '
        'cmdPropagerMultipleCompteCredit
        '
        Me.cmdPropagerMultipleCompteCredit.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteCredit.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMultipleCompteCredit.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMultipleCompteCredit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteCredit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteCredit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMultipleCompteCredit.Image = CType(resources.GetObject("cmdPropagerMultipleCompteCredit.Image"), System.Drawing.Image)
        Me.cmdPropagerMultipleCompteCredit.Location = New System.Drawing.Point(371, 57)
        Me.cmdPropagerMultipleCompteCredit.Name = "cmdPropagerMultipleCompteCredit"
        Me.cmdPropagerMultipleCompteCredit.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMultipleCompteCredit.TabIndex = 12
        Me.cmdPropagerMultipleCompteCredit.UseVisualStyleBackColor = False
        '
        'cmdPropagerMultipleCompteDebit
        '
        Me.cmdPropagerMultipleCompteDebit.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteDebit.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMultipleCompteDebit.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMultipleCompteDebit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteDebit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleCompteDebit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMultipleCompteDebit.Image = CType(resources.GetObject("cmdPropagerMultipleCompteDebit.Image"), System.Drawing.Image)
        Me.cmdPropagerMultipleCompteDebit.Location = New System.Drawing.Point(371, 29)
        Me.cmdPropagerMultipleCompteDebit.Name = "cmdPropagerMultipleCompteDebit"
        Me.cmdPropagerMultipleCompteDebit.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMultipleCompteDebit.TabIndex = 11
        Me.cmdPropagerMultipleCompteDebit.UseVisualStyleBackColor = False
        '
        'cmdPropagerMultipleMontant
        '
        Me.cmdPropagerMultipleMontant.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleMontant.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMultipleMontant.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMultipleMontant.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleMontant.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMultipleMontant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMultipleMontant.Image = CType(resources.GetObject("cmdPropagerMultipleMontant.Image"), System.Drawing.Image)
        Me.cmdPropagerMultipleMontant.Location = New System.Drawing.Point(371, 85)
        Me.cmdPropagerMultipleMontant.Name = "cmdPropagerMultipleMontant"
        Me.cmdPropagerMultipleMontant.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMultipleMontant.TabIndex = 10
        Me.cmdPropagerMultipleMontant.UseVisualStyleBackColor = False
        '
        'lblTitreMultipleCompteDebit
        '
        Me.lblTitreMultipleCompteDebit.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMultipleCompteDebit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMultipleCompteDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMultipleCompteDebit.Location = New System.Drawing.Point(13, 34)
        Me.lblTitreMultipleCompteDebit.Name = "lblTitreMultipleCompteDebit"
        Me.lblTitreMultipleCompteDebit.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMultipleCompteDebit.TabIndex = 0
        Me.lblTitreMultipleCompteDebit.Text = "Compte à débiter"
        '
        'txtMultipleMontant
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMultipleMontant.Appearance = Appearance23
        Me.txtMultipleMontant.FormatString = ""
        Me.txtMultipleMontant.Location = New System.Drawing.Point(135, 86)
        Me.txtMultipleMontant.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMultipleMontant.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtMultipleMontant.Name = "txtMultipleMontant"
        Me.txtMultipleMontant.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtMultipleMontant.Size = New System.Drawing.Size(230, 22)
        Me.txtMultipleMontant.TabIndex = 3
        '
        'cboMultipleCompteDebit
        '
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMultipleCompteDebit.Appearance = Appearance24
        Me.cboMultipleCompteDebit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMultipleCompteDebit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMultipleCompteDebit.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboMultipleCompteDebit.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMultipleCompteDebit.Location = New System.Drawing.Point(135, 29)
        Me.cboMultipleCompteDebit.Name = "cboMultipleCompteDebit"
        Me.cboMultipleCompteDebit.Size = New System.Drawing.Size(230, 23)
        Me.cboMultipleCompteDebit.TabIndex = 1
        '
        'lblTitreMultipleCompteCredit
        '
        Appearance31.ForeColor = System.Drawing.Color.Black
        Appearance31.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance31.TextHAlignAsString = "Left"
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblTitreMultipleCompteCredit.Appearance = Appearance31
        Me.lblTitreMultipleCompteCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMultipleCompteCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMultipleCompteCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMultipleCompteCredit.Location = New System.Drawing.Point(13, 62)
        Me.lblTitreMultipleCompteCredit.Name = "lblTitreMultipleCompteCredit"
        Me.lblTitreMultipleCompteCredit.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMultipleCompteCredit.TabIndex = 0
        Me.lblTitreMultipleCompteCredit.Text = "Compte à créditer"
        '
        'lblTitreMultipleMontant
        '
        Appearance32.ForeColor = System.Drawing.Color.Black
        Appearance32.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance32.TextHAlignAsString = "Left"
        Appearance32.TextVAlignAsString = "Middle"
        Me.lblTitreMultipleMontant.Appearance = Appearance32
        Me.lblTitreMultipleMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMultipleMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMultipleMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMultipleMontant.Location = New System.Drawing.Point(13, 90)
        Me.lblTitreMultipleMontant.Name = "lblTitreMultipleMontant"
        Me.lblTitreMultipleMontant.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMultipleMontant.TabIndex = 0
        Me.lblTitreMultipleMontant.Text = "Montant"
        '
        'cboMultipleCompteCredit
        '
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance33.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMultipleCompteCredit.Appearance = Appearance33
        Me.cboMultipleCompteCredit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMultipleCompteCredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMultipleCompteCredit.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboMultipleCompteCredit.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMultipleCompteCredit.Location = New System.Drawing.Point(135, 58)
        Me.cboMultipleCompteCredit.Name = "cboMultipleCompteCredit"
        Me.cboMultipleCompteCredit.Size = New System.Drawing.Size(230, 23)
        Me.cboMultipleCompteCredit.TabIndex = 53
        '
        'UltraPictureBox9
        '
        Me.UltraPictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox9.Image = CType(resources.GetObject("UltraPictureBox9.Image"), Object)
        Me.UltraPictureBox9.Location = New System.Drawing.Point(940, 451)
        Me.UltraPictureBox9.Name = "UltraPictureBox9"
        Me.UltraPictureBox9.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox9.TabIndex = 50
        '
        'tabTransfert
        '
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabTransfert.Appearance = Appearance34
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabTransfert.ClientAreaAppearance = Appearance16
        Me.tabTransfert.Controls.Add(Me.tabPageSimple)
        Me.tabTransfert.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabTransfert.Controls.Add(Me.tabPageHistorique)
        Me.tabTransfert.Controls.Add(Me.tabPageRegroupement)
        Me.tabTransfert.Controls.Add(Me.tabPageMultiple)
        Me.tabTransfert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTransfert.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabTransfert.Location = New System.Drawing.Point(0, 0)
        Me.tabTransfert.MinTabWidth = 180
        Me.tabTransfert.Name = "tabTransfert"
        Appearance20.BackColor = System.Drawing.Color.White
        Appearance20.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance20.FontData.BoldAsString = "True"
        Appearance20.FontData.Name = "Trebuchet MS"
        Appearance20.FontData.SizeInPoints = 10.0!
        Me.tabTransfert.SelectedTabAppearance = Appearance20
        Me.tabTransfert.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabTransfert.Size = New System.Drawing.Size(1012, 571)
        Me.tabTransfert.TabIndex = 2
        UltraTab4.Key = "Historique"
        UltraTab4.TabPage = Me.tabPageHistorique
        UltraTab4.Text = "Historique"
        UltraTab5.Key = "Simple"
        UltraTab5.TabPage = Me.tabPageSimple
        UltraTab5.Text = "Transferts  -->  répartition"
        UltraTab1.Key = "Regroupement"
        UltraTab1.TabPage = Me.tabPageRegroupement
        UltraTab1.Text = "Transferts -->  regroupement"
        UltraTab2.Key = "Multiple"
        UltraTab2.TabPage = Me.tabPageMultiple
        UltraTab2.Text = "Transferts multiples"
        Me.tabTransfert.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5, UltraTab1, UltraTab2})
        Me.tabTransfert.TabSize = New System.Drawing.Size(0, 30)
        Me.tabTransfert.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1008, 535)
        '
        'UltraCombo1
        '
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance35.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.UltraCombo1.Appearance = Appearance35
        Me.UltraCombo1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.UltraCombo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraCombo1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.UltraCombo1.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.UltraCombo1.Location = New System.Drawing.Point(75, 29)
        Me.UltraCombo1.Name = "UltraCombo1"
        Me.UltraCombo1.Size = New System.Drawing.Size(172, 22)
        Me.UltraCombo1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(18, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Compte"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(18, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Solde"
        '
        'UltraLabel1
        '
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance36.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance36.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance36.TextHAlignAsString = "Right"
        Appearance36.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance36
        Me.UltraLabel1.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraLabel1.Location = New System.Drawing.Point(75, 56)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(172, 22)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "0,00"
        '
        'frmTransfertSolde
        '
        Me.ClientSize = New System.Drawing.Size(1020, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmTransfertSolde"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfert de solde"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        CType(Me.optNbDonateur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSimple.ResumeLayout(False)
        CType(Me.grpCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCompte.ResumeLayout(False)
        Me.grpCompte.PerformLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRegroupement.ResumeLayout(False)
        Me.tabPageRegroupement.PerformLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCompteBeneficiaire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCompteBeneficiaire.ResumeLayout(False)
        Me.grpCompteBeneficiaire.PerformLayout()
        CType(Me.cboCompteBeneficiaire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlELRETRARegroupement.ResumeLayout(False)
        CType(Me.grpCreanceBeneficiaire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCreanceBeneficiaire.ResumeLayout(False)
        Me.tabPageMultiple.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.grpParamMultiple, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParamMultiple.ResumeLayout(False)
        Me.grpParamMultiple.PerformLayout()
        Me.pnlELRETRAMultiple.ResumeLayout(False)
        CType(Me.txtMultipleMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMultipleCompteDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMultipleCompteCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabTransfert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTransfert.ResumeLayout(False)
        CType(Me.UltraCombo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
