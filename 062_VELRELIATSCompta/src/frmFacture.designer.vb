Partial Class frmFacture
    Inherits VELRELIA.Forms.FormTS

    ' The fields below are the form's controls; InitializeComponent creates and lays them out.
    Friend WithEvents tabFacture As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageFacture As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageAppelReglement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtabAppelReglement As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdImprimerAppelReglement As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitreReglement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdCompte As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdEditerRTFAppelReg As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdAppliquerFacture As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdFacture As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpPeriodeEdition As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeFacture As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboEtabFacture As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreNumFacture As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents spnNumFacture As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdImprimerFacture As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents spnDelaiExigFacture As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreDelaiExig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDelaiExig2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents spnDelaiExigReglement As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdEditionDefinitive As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents grpSelectionFacture As System.Windows.Forms.GroupBox
    Friend WithEvents filterHoteFacture As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpSelectionAppelReglement As System.Windows.Forms.GroupBox
    Friend WithEvents filterHoteAppelReglement As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpDetailFacture As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents TS_BoutonEditer1 As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabPageHisto As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtabHisto As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grdHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHisto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.tabPageAppelReglement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageFacture = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageHisto = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreReglement = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabAppelReglement = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdCompte = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpSelectionAppelReglement = New System.Windows.Forms.GroupBox
        Me.filterHoteAppelReglement = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblTitreDelaiExig2 = New Infragistics.Win.Misc.UltraLabel
        Me.spnDelaiExigReglement = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdEditerRTFAppelReg = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdImprimerAppelReglement = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabFacture = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox
        Me.tsPeriodeFacture = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelectionFacture = New System.Windows.Forms.GroupBox
        Me.filterHoteFacture = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpDetailFacture = New System.Windows.Forms.GroupBox
        Me.optFacturerJours = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.chkFactureInclureCafeteria = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdAppliquerFacture = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdFacture = New VELRELIA.ControlsLook.TS_Grid
        Me.grpImprimer = New System.Windows.Forms.GroupBox
        Me.lblTitreNumFacture = New System.Windows.Forms.Label
        Me.spnNumFacture = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreDelaiExig = New Infragistics.Win.Misc.UltraLabel
        Me.spnDelaiExigFacture = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboTva = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTitreFacture = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdImprimerFacture = New Infragistics.Win.Misc.UltraButton
        Me.cmdEditionDefinitive = New VELRELIA.ControlsLook.TS_Bouton
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TS_BoutonEditer1 = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreHisto = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabHisto = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.filterHoteHisto = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkHistoExclureJoursNonConcernes = New System.Windows.Forms.CheckBox
        Me.grdHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdDuplicata = New Infragistics.Win.Misc.UltraButton
        Me.cmdImprimerHistoFacture = New Infragistics.Win.Misc.UltraButton
        Me.cmdRegenererDiskTransfert = New System.Windows.Forms.Button
        Me.tabFacture = New VELRELIA.ControlsLook.TS_TabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageAppelReglement
        '
        Me.tabPageAppelReglement.Name = "tabPageAppelReglement"
        '
        'tabPageFacture
        '
        Me.tabPageFacture.Name = "tabPageFacture"
        '
        'tabPageHisto
        '
        Me.tabPageHisto.Name = "tabPageHisto"
        '
        'lblTitreReglement
        '
        Me.tabPageAppelReglement.Controls.Add(Me.lblTitreReglement)
        Me.lblTitreReglement.Location = New System.Drawing.Point(8, 8)
        Me.lblTitreReglement.Size = New System.Drawing.Size(300, 20)
        Me.lblTitreReglement.Name = "lblTitreReglement"
        Me.lblTitreReglement.Text = "Appel de règlement"
        '
        'cboEtabAppelReglement
        '
        Me.tabPageAppelReglement.Controls.Add(Me.cboEtabAppelReglement)
        Me.cboEtabAppelReglement.Location = New System.Drawing.Point(8, 32)
        Me.cboEtabAppelReglement.Size = New System.Drawing.Size(300, 22)
        Me.cboEtabAppelReglement.Name = "cboEtabAppelReglement"
        '
        'grdCompte
        '
        Me.tabPageAppelReglement.Controls.Add(Me.grdCompte)
        Me.grdCompte.Location = New System.Drawing.Point(8, 60)
        Me.grdCompte.Size = New System.Drawing.Size(300, 150)
        Me.grdCompte.Name = "grdCompte"
        '
        'grpSelectionAppelReglement
        '
        Me.tabPageAppelReglement.Controls.Add(Me.grpSelectionAppelReglement)
        Me.grpSelectionAppelReglement.Location = New System.Drawing.Point(316, 8)
        Me.grpSelectionAppelReglement.Size = New System.Drawing.Size(300, 80)
        Me.grpSelectionAppelReglement.Name = "grpSelectionAppelReglement"
        Me.grpSelectionAppelReglement.Text = "Sélection"
        '
        'filterHoteAppelReglement
        '
        Me.grpSelectionAppelReglement.Controls.Add(Me.filterHoteAppelReglement)
        Me.filterHoteAppelReglement.Location = New System.Drawing.Point(8, 18)
        Me.filterHoteAppelReglement.Size = New System.Drawing.Size(284, 54)
        Me.filterHoteAppelReglement.Name = "filterHoteAppelReglement"
        '
        'cmdAppliquer
        '
        Me.tabPageAppelReglement.Controls.Add(Me.cmdAppliquer)
        Me.cmdAppliquer.Location = New System.Drawing.Point(316, 96)
        Me.cmdAppliquer.Size = New System.Drawing.Size(120, 30)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        '
        'grdHote
        '
        Me.tabPageAppelReglement.Controls.Add(Me.grdHote)
        Me.grdHote.Location = New System.Drawing.Point(8, 216)
        Me.grdHote.Size = New System.Drawing.Size(960, 300)
        Me.grdHote.Name = "grdHote"
        '
        'GroupBox1
        '
        Me.tabPageAppelReglement.Controls.Add(Me.GroupBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(624, 8)
        Me.GroupBox1.Size = New System.Drawing.Size(344, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Impression"
        '
        'lblTitreDelaiExig2
        '
        Me.GroupBox1.Controls.Add(Me.lblTitreDelaiExig2)
        Me.lblTitreDelaiExig2.Location = New System.Drawing.Point(8, 20)
        Me.lblTitreDelaiExig2.Size = New System.Drawing.Size(150, 20)
        Me.lblTitreDelaiExig2.Name = "lblTitreDelaiExig2"
        Me.lblTitreDelaiExig2.Text = "Délai de paiement"
        '
        'spnDelaiExigReglement
        '
        Me.GroupBox1.Controls.Add(Me.spnDelaiExigReglement)
        Me.spnDelaiExigReglement.Location = New System.Drawing.Point(160, 18)
        Me.spnDelaiExigReglement.Size = New System.Drawing.Size(50, 22)
        Me.spnDelaiExigReglement.Name = "spnDelaiExigReglement"
        '
        'UltraLabel2
        '
        Me.GroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraLabel2.Location = New System.Drawing.Point(216, 20)
        Me.UltraLabel2.Size = New System.Drawing.Size(60, 20)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Text = "jours"
        '
        'cmdEditerRTFAppelReg
        '
        Me.GroupBox1.Controls.Add(Me.cmdEditerRTFAppelReg)
        Me.cmdEditerRTFAppelReg.Location = New System.Drawing.Point(8, 50)
        Me.cmdEditerRTFAppelReg.Size = New System.Drawing.Size(120, 30)
        Me.cmdEditerRTFAppelReg.Name = "cmdEditerRTFAppelReg"
        '
        'cmdImprimerAppelReglement
        '
        Me.GroupBox1.Controls.Add(Me.cmdImprimerAppelReglement)
        Me.cmdImprimerAppelReglement.Location = New System.Drawing.Point(136, 50)
        Me.cmdImprimerAppelReglement.Size = New System.Drawing.Size(120, 30)
        Me.cmdImprimerAppelReglement.Name = "cmdImprimerAppelReglement"
        '
        'UltraPictureBox1
        '
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(8, 90)
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        '
        'Label1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.Label1.Location = New System.Drawing.Point(36, 90)
        Me.Label1.Size = New System.Drawing.Size(300, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Le texte de l'appel se modifie avec le bouton Editer."
        '
        'UltraLabel1
        '
        Me.tabPageFacture.Controls.Add(Me.UltraLabel1)
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 8)
        Me.UltraLabel1.Size = New System.Drawing.Size(300, 20)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Text = "Facturation"
        '
        'cboEtabFacture
        '
        Me.tabPageFacture.Controls.Add(Me.cboEtabFacture)
        Me.cboEtabFacture.Location = New System.Drawing.Point(8, 32)
        Me.cboEtabFacture.Size = New System.Drawing.Size(300, 22)
        Me.cboEtabFacture.Name = "cboEtabFacture"
        '
        'grpPeriodeEdition
        '
        Me.tabPageFacture.Controls.Add(Me.grpPeriodeEdition)
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(8, 60)
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(300, 90)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Text = "Période facturée"
        '
        'tsPeriodeFacture
        '
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeFacture)
        Me.tsPeriodeFacture.Location = New System.Drawing.Point(8, 18)
        Me.tsPeriodeFacture.Size = New System.Drawing.Size(284, 64)
        Me.tsPeriodeFacture.Name = "tsPeriodeFacture"
        '
        'grpSelectionFacture
        '
        Me.tabPageFacture.Controls.Add(Me.grpSelectionFacture)
        Me.grpSelectionFacture.Location = New System.Drawing.Point(316, 8)
        Me.grpSelectionFacture.Size = New System.Drawing.Size(300, 80)
        Me.grpSelectionFacture.Name = "grpSelectionFacture"
        Me.grpSelectionFacture.Text = "Sélection"
        '
        'filterHoteFacture
        '
        Me.grpSelectionFacture.Controls.Add(Me.filterHoteFacture)
        Me.filterHoteFacture.Location = New System.Drawing.Point(8, 18)
        Me.filterHoteFacture.Size = New System.Drawing.Size(284, 54)
        Me.filterHoteFacture.Name = "filterHoteFacture"
        '
        'grpDetailFacture
        '
        Me.tabPageFacture.Controls.Add(Me.grpDetailFacture)
        Me.grpDetailFacture.Location = New System.Drawing.Point(316, 92)
        Me.grpDetailFacture.Size = New System.Drawing.Size(300, 90)
        Me.grpDetailFacture.Name = "grpDetailFacture"
        Me.grpDetailFacture.Text = "Jours facturés"
        '
        'optFacturerJours
        '
        Me.grpDetailFacture.Controls.Add(Me.optFacturerJours)
        Me.optFacturerJours.Location = New System.Drawing.Point(8, 18)
        Me.optFacturerJours.Size = New System.Drawing.Size(284, 40)
        Me.optFacturerJours.Name = "optFacturerJours"
        '
        'chkFactureInclureCafeteria
        '
        Me.grpDetailFacture.Controls.Add(Me.chkFactureInclureCafeteria)
        Me.chkFactureInclureCafeteria.Location = New System.Drawing.Point(8, 62)
        Me.chkFactureInclureCafeteria.Size = New System.Drawing.Size(284, 20)
        Me.chkFactureInclureCafeteria.Name = "chkFactureInclureCafeteria"
        Me.chkFactureInclureCafeteria.Text = "Inclure la cafétéria"
        '
        'Label3
        '
        Me.tabPageFacture.Controls.Add(Me.Label3)
        Me.Label3.Location = New System.Drawing.Point(316, 186)
        Me.Label3.Size = New System.Drawing.Size(300, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = ""
        '
        'cmdAppliquerFacture
        '
        Me.tabPageFacture.Controls.Add(Me.cmdAppliquerFacture)
        Me.cmdAppliquerFacture.Location = New System.Drawing.Point(8, 156)
        Me.cmdAppliquerFacture.Size = New System.Drawing.Size(120, 30)
        Me.cmdAppliquerFacture.Name = "cmdAppliquerFacture"
        '
        'grdFacture
        '
        Me.tabPageFacture.Controls.Add(Me.grdFacture)
        Me.grdFacture.Location = New System.Drawing.Point(8, 216)
        Me.grdFacture.Size = New System.Drawing.Size(960, 300)
        Me.grdFacture.Name = "grdFacture"
        '
        'grpImprimer
        '
        Me.tabPageFacture.Controls.Add(Me.grpImprimer)
        Me.grpImprimer.Location = New System.Drawing.Point(624, 8)
        Me.grpImprimer.Size = New System.Drawing.Size(344, 204)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Text = "Impression"
        '
        'lblTitreNumFacture
        '
        Me.grpImprimer.Controls.Add(Me.lblTitreNumFacture)
        Me.lblTitreNumFacture.Location = New System.Drawing.Point(8, 20)
        Me.lblTitreNumFacture.Size = New System.Drawing.Size(150, 20)
        Me.lblTitreNumFacture.Name = "lblTitreNumFacture"
        Me.lblTitreNumFacture.Text = "N° de la 1ère facture"
        '
        'spnNumFacture
        '
        Me.grpImprimer.Controls.Add(Me.spnNumFacture)
        Me.spnNumFacture.Location = New System.Drawing.Point(160, 18)
        Me.spnNumFacture.Size = New System.Drawing.Size(80, 22)
        Me.spnNumFacture.Name = "spnNumFacture"
        '
        'lblTitreDelaiExig
        '
        Me.grpImprimer.Controls.Add(Me.lblTitreDelaiExig)
        Me.lblTitreDelaiExig.Location = New System.Drawing.Point(8, 46)
        Me.lblTitreDelaiExig.Size = New System.Drawing.Size(150, 20)
        Me.lblTitreDelaiExig.Name = "lblTitreDelaiExig"
        Me.lblTitreDelaiExig.Text = "Délai de paiement"
        '
        'spnDelaiExigFacture
        '
        Me.grpImprimer.Controls.Add(Me.spnDelaiExigFacture)
        Me.spnDelaiExigFacture.Location = New System.Drawing.Point(160, 44)
        Me.spnDelaiExigFacture.Size = New System.Drawing.Size(50, 22)
        Me.spnDelaiExigFacture.Name = "spnDelaiExigFacture"
        '
        'UltraLabel3
        '
        Me.grpImprimer.Controls.Add(Me.UltraLabel3)
        Me.UltraLabel3.Location = New System.Drawing.Point(216, 46)
        Me.UltraLabel3.Size = New System.Drawing.Size(60, 20)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Text = "jours"
        '
        'Label2
        '
        Me.grpImprimer.Controls.Add(Me.Label2)
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Size = New System.Drawing.Size(150, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "TVA"
        '
        'cboTva
        '
        Me.grpImprimer.Controls.Add(Me.cboTva)
        Me.cboTva.Location = New System.Drawing.Point(160, 70)
        Me.cboTva.Size = New System.Drawing.Size(120, 22)
        Me.cboTva.Name = "cboTva"
        '
        'Label4
        '
        Me.grpImprimer.Controls.Add(Me.Label4)
        Me.Label4.Location = New System.Drawing.Point(8, 98)
        Me.Label4.Size = New System.Drawing.Size(150, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Titre"
        '
        'txtTitreFacture
        '
        Me.grpImprimer.Controls.Add(Me.txtTitreFacture)
        Me.txtTitreFacture.Location = New System.Drawing.Point(160, 96)
        Me.txtTitreFacture.Size = New System.Drawing.Size(176, 22)
        Me.txtTitreFacture.Name = "txtTitreFacture"
        '
        'cmdEditerRTFVisa
        '
        Me.grpImprimer.Controls.Add(Me.cmdEditerRTFVisa)
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(8, 126)
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(100, 30)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        '
        'cmdImprimerFacture
        '
        Me.grpImprimer.Controls.Add(Me.cmdImprimerFacture)
        Me.cmdImprimerFacture.Location = New System.Drawing.Point(112, 126)
        Me.cmdImprimerFacture.Size = New System.Drawing.Size(110, 30)
        Me.cmdImprimerFacture.Name = "cmdImprimerFacture"
        Me.cmdImprimerFacture.Text = "Imprimer"
        '
        'cmdEditionDefinitive
        '
        Me.grpImprimer.Controls.Add(Me.cmdEditionDefinitive)
        Me.cmdEditionDefinitive.Location = New System.Drawing.Point(226, 126)
        Me.cmdEditionDefinitive.Size = New System.Drawing.Size(110, 30)
        Me.cmdEditionDefinitive.Name = "cmdEditionDefinitive"
        Me.cmdEditionDefinitive.Text = "Edition définitive"
        '
        'cboImprimante
        '
        Me.grpImprimer.Controls.Add(Me.cboImprimante)
        Me.cboImprimante.Location = New System.Drawing.Point(8, 166)
        Me.cboImprimante.Size = New System.Drawing.Size(328, 28)
        Me.cboImprimante.Name = "cboImprimante"
        '
        'GroupBox2
        '
        Me.tabPageFacture.Controls.Add(Me.GroupBox2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 522)
        Me.GroupBox2.Size = New System.Drawing.Size(960, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = ""
        '
        'UltraPictureBox4
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox4)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(8, 12)
        Me.UltraPictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        '
        'Label5
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.Label5.Location = New System.Drawing.Point(36, 14)
        Me.Label5.Size = New System.Drawing.Size(600, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Les passages déjà facturés n'apparaissent plus dans la liste."
        '
        'TS_BoutonEditer1
        '
        Me.GroupBox2.Controls.Add(Me.TS_BoutonEditer1)
        Me.TS_BoutonEditer1.Location = New System.Drawing.Point(840, 6)
        Me.TS_BoutonEditer1.Size = New System.Drawing.Size(110, 30)
        Me.TS_BoutonEditer1.Name = "TS_BoutonEditer1"
        '
        'UltraPictureBox3
        '
        Me.tabPageFacture.Controls.Add(Me.UltraPictureBox3)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(616, 186)
        Me.UltraPictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        '
        'lblTitreHisto
        '
        Me.tabPageHisto.Controls.Add(Me.lblTitreHisto)
        Me.lblTitreHisto.Location = New System.Drawing.Point(8, 8)
        Me.lblTitreHisto.Size = New System.Drawing.Size(300, 20)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Text = "Historique des factures"
        '
        'cboEtabHisto
        '
        Me.tabPageHisto.Controls.Add(Me.cboEtabHisto)
        Me.cboEtabHisto.Location = New System.Drawing.Point(8, 32)
        Me.cboEtabHisto.Size = New System.Drawing.Size(300, 22)
        Me.cboEtabHisto.Name = "cboEtabHisto"
        '
        'grpSelectionHisto
        '
        Me.tabPageHisto.Controls.Add(Me.grpSelectionHisto)
        Me.grpSelectionHisto.Location = New System.Drawing.Point(316, 8)
        Me.grpSelectionHisto.Size = New System.Drawing.Size(644, 150)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'tsPeriodeHisto
        '
        Me.grpSelectionHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(8, 18)
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(300, 64)
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        '
        'filterHoteHisto
        '
        Me.grpSelectionHisto.Controls.Add(Me.filterHoteHisto)
        Me.filterHoteHisto.Location = New System.Drawing.Point(316, 18)
        Me.filterHoteHisto.Size = New System.Drawing.Size(320, 54)
        Me.filterHoteHisto.Name = "filterHoteHisto"
        '
        'chkHistoExclureJoursNonConcernes
        '
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoExclureJoursNonConcernes)
        Me.chkHistoExclureJoursNonConcernes.Location = New System.Drawing.Point(8, 90)
        Me.chkHistoExclureJoursNonConcernes.Size = New System.Drawing.Size(400, 20)
        Me.chkHistoExclureJoursNonConcernes.Name = "chkHistoExclureJoursNonConcernes"
        Me.chkHistoExclureJoursNonConcernes.Text = "Exclure les jours non concernés"
        '
        'grdHisto
        '
        Me.tabPageHisto.Controls.Add(Me.grdHisto)
        Me.grdHisto.Location = New System.Drawing.Point(8, 164)
        Me.grdHisto.Size = New System.Drawing.Size(960, 320)
        Me.grdHisto.Name = "grdHisto"
        '
        'BoutonsHistorique
        '
        Me.tabPageHisto.Controls.Add(Me.BoutonsHistorique)
        Me.BoutonsHistorique.Location = New System.Drawing.Point(8, 490)
        Me.BoutonsHistorique.Size = New System.Drawing.Size(300, 32)
        Me.BoutonsHistorique.Name = "BoutonsHistorique"
        '
        'cmdDuplicata
        '
        Me.tabPageHisto.Controls.Add(Me.cmdDuplicata)
        Me.cmdDuplicata.Location = New System.Drawing.Point(520, 490)
        Me.cmdDuplicata.Size = New System.Drawing.Size(140, 30)
        Me.cmdDuplicata.Name = "cmdDuplicata"
        Me.cmdDuplicata.Text = "Duplicata"
        '
        'cmdImprimerHistoFacture
        '
        Me.tabPageHisto.Controls.Add(Me.cmdImprimerHistoFacture)
        Me.cmdImprimerHistoFacture.Location = New System.Drawing.Point(668, 490)
        Me.cmdImprimerHistoFacture.Size = New System.Drawing.Size(140, 30)
        Me.cmdImprimerHistoFacture.Name = "cmdImprimerHistoFacture"
        Me.cmdImprimerHistoFacture.Text = "Liste des factures"
        '
        'cmdRegenererDiskTransfert
        '
        Me.tabPageHisto.Controls.Add(Me.cmdRegenererDiskTransfert)
        Me.cmdRegenererDiskTransfert.Location = New System.Drawing.Point(816, 490)
        Me.cmdRegenererDiskTransfert.Size = New System.Drawing.Size(150, 30)
        Me.cmdRegenererDiskTransfert.Name = "cmdRegenererDiskTransfert"
        Me.cmdRegenererDiskTransfert.Text = "Regénérer le fichier"
        '
        'optFacturerJours : passages au forfait, payés, ou les deux
        '
        ValueListItem1.DataValue = "Forfait"
        ValueListItem1.DisplayText = "Forfait"
        ValueListItem2.DataValue = "Argent"
        ValueListItem2.DisplayText = "Argent"
        ValueListItem3.DataValue = "Les2"
        ValueListItem3.DisplayText = "Les deux"
        Me.optFacturerJours.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optFacturerJours.Value = "Les2"
        Me.spnNumFacture.InputMask = "nnnnnn"
        Me.spnDelaiExigFacture.InputMask = "nnn"
        Me.spnDelaiExigReglement.InputMask = "nnn"
        Me.cmdRegenererDiskTransfert.Visible = False
        '
        'tabFacture
        '
        Me.tabFacture.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabFacture.Controls.Add(Me.tabPageAppelReglement)
        Me.tabFacture.Controls.Add(Me.tabPageFacture)
        Me.tabFacture.Controls.Add(Me.tabPageHisto)
        Me.tabFacture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabFacture.Name = "tabFacture"
        Me.tabFacture.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFacture.Size = New System.Drawing.Size(980, 600)
        UltraTab1.Key = "AppelReglement"
        UltraTab1.TabPage = Me.tabPageAppelReglement
        UltraTab1.Text = "Appel de règlement"
        UltraTab2.Key = "Facture"
        UltraTab2.TabPage = Me.tabPageFacture
        UltraTab2.Text = "Facturation"
        UltraTab3.Key = "Histo"
        UltraTab3.TabPage = Me.tabPageHisto
        UltraTab3.Text = "Historique"
        Me.tabFacture.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabFacture)
        Me.pnlForm.Size = New System.Drawing.Size(980, 600)
        '
        'frmFacture
        '
        Me.ClientSize = New System.Drawing.Size(988, 630)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Name = "frmFacture"
        Me.Text = "Facturation"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
