' Declares a Windows Forms screen class derived from VELRELIA.Forms.FormTS. It holds its controls
' as WithEvents fields: Infragistics editors, combos, labels, group boxes and tab controls,
' VELRELIA look-and-feel and active controls, and a few plain WinForms panels, labels and link
' labels. It also keeps a small set of private state fields: an id, a TypeHote value, two further
' ids, two flags, a Creance object, an RTF editor form and an XML configuration object. With
' Option Strict Off, late-bound calls and implicit narrowing conversions compile in this class, so
' a type mismatch fails only at run time.
Option Strict Off
Option Explicit On
''' <summary>Le bureau du collégien</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field wraps a property. Assigning a new control to it detaches the
    ''' Handles-clause handlers from the old instance and attaches them to the new one, so a control
    ''' replaced through its field keeps its event wiring. Being Public, any code holding a
    ''' reference to the form can read or replace these controls.
    ''' </summary>
    Public WithEvents cboTri As VELRELIA.ControlsLook.TS_ComboTri
    ''' <summary>
    ''' This panel comes from the Iocomp instrumentation library, not System.Windows.Forms, so its
    ''' members follow that library's Panel type rather than the WinForms one.
    ''' </summary>
    Public WithEvents pnlHote As Iocomp.Instrumentation.Professional.Panel
    Public WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Public WithEvents lblTitreDivisionId As Infragistics.Win.Misc.UltraLabel
    Public WithEvents dtNaissance As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Public WithEvents lblTitreNaissance As Infragistics.Win.Misc.UltraLabel
    Public WithEvents optEleSexe As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Public WithEvents cboDivision As VELRELIA.ControlsLook.TS_ComboDivision
    Public WithEvents txtElePre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtEleNom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents cboRegime As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboMode As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents lblTitreEleNom As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreElePre As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRegimeId As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreMode As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreCarte As Infragistics.Win.Misc.UltraLabel
    Public WithEvents cmdLister As Infragistics.Win.Misc.UltraButton
    Public WithEvents dtCarteExpiration As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Public WithEvents txtCarte As VELRELIA.ControlsActif.TS_TextBoxNav
    Public WithEvents NavBarHote As VELRELIA.ControlsActif.TS_NavBar
    Public WithEvents pnlBoutons As System.Windows.Forms.Panel
    Public WithEvents cmdRecherche As Infragistics.Win.Misc.UltraButton
    Public WithEvents imgGarcon As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents imgFille As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents imgPanier As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents lnkAjouterPanier As System.Windows.Forms.LinkLabel
    Public WithEvents pnlPhoto As System.Windows.Forms.Panel
    Public WithEvents imgPhoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    ''' <summary>
    ''' These three fields are composite controls from the VELRELIA TSGlobal and
    ''' VELRELIA.ControlsLook namespaces, so their events and members are defined by those types and
    ''' not by the Infragistics editors around them.
    ''' </summary>
    Public WithEvents ctrlHoteDocument As VELRELIA.TSGlobal.TS_HoteDocument
    Public WithEvents ctrlHoteIdentite As VELRELIA.TSGlobal.TS_HoteIdentite
    Public WithEvents cmdImprimerHote As VELRELIA.ControlsLook.TS_BoutonPrint
    Public WithEvents BoutonsIdentite As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    ''' <summary>
    ''' Typed from the TSCompta namespace, unlike the TSGlobal controls declared just above it.
    ''' </summary>
    Public WithEvents ctrlHoteRib As VELRELIA.TSCompta.TS_HoteRib
    Public WithEvents cboFiltrePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Public WithEvents lblTitrePeriode As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' From here to the labels below, the totals are UltraCurrencyEditor fields, each matched by
    ''' name with an UltraLabel title field.
    ''' </summary>
    Public WithEvents txtTotalRemiseVariable As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalRappel As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalRemiseOrdre As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalGlobal As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalPeriode As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalSubventionApresRP As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalSubventionAvantRP As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalBourse As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalBourse As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalSubventionApresRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtTotalSubventionAvantRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalRappel As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalRemiseVariable As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalRemiseOrdre As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalPeriode As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalGlobal As Infragistics.Win.Misc.UltraLabel
    Public WithEvents cmdInitialiser As Infragistics.Win.Misc.UltraButton
    Public WithEvents txtCategorieId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents lblTitreNiveau As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRappelRemiseVariable As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtRappelRemiseVariable As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreRappelRemiseOrdre As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtRappelRemiseOrdre As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents cboRemiseVariable As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents txtMontantCreance As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreMontantCreance As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtNbJourCreance As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Public WithEvents lblTitreRemiseVariable As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreNbJourCreance2 As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreNbJourCreance As Infragistics.Win.Misc.UltraLabel
    Public WithEvents grpForfait As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents pnlForfait As System.Windows.Forms.Panel
    Public WithEvents txtRegimeLib As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents lblTitreRegimeLib As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreForfaitPeriode As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtMntForfaitAnnuel As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreMntForfaitAnnuel As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtMntForfait As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtNbJours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents lblTitreMntForfait As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreNbJour As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblAucunForfait As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtMontantRemiseVariable As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents grpBourse As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents cboBourse As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' TS_Grid is the VELRELIA grid type used for grdSubvention, grdRemiseOrdre,
    ''' grdRappelSubvention, grdHistorique, grdAvance and grdEvenFiche. grdAppelPaiement and
    ''' TS_SelectGrid1 are declared as TS_SelectGrid instead.
    ''' </summary>
    Public WithEvents grdSubvention As VELRELIA.ControlsLook.TS_Grid
    Public WithEvents lblTitreRappelSubvention As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtRappelSubvention As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreRappelBourse As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtRappelBourse As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents BoutonsELRETRA As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Public WithEvents lblTitreTotalForfait As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalForfait As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents cboNiveau As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents lblTitreCategorieId As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRecapNiveau As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRecapDivision As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRecapRegime As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreRecapEtab As Infragistics.Win.Misc.UltraLabel
    Public WithEvents cboRecapMode As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboRecapRegime As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents txtRecapDivision As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents cboRecapNiveau As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents txtRecapCategorie As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents cboRecapEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Public WithEvents lblTitreRecapMode As Infragistics.Win.Misc.UltraLabel
    Public WithEvents pnlRecap As System.Windows.Forms.Panel
    Public WithEvents lblTitreRecapCategorie As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lnkAjoutQualiteCorrection As System.Windows.Forms.LinkLabel
    Public WithEvents txtRappelBourseMotif As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtRappelForfaitMotif As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtRappelRemiseVariableMotif As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtRappelRemiseOrdreMotif As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents lblTitreRappelForfait As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtRappelForfait As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents grdRemiseOrdre As VELRELIA.ControlsLook.TS_Grid
    Public WithEvents grpPhotoPeriode As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents pnlPhotoPeriode As System.Windows.Forms.Panel
    Public WithEvents pnlBourse As System.Windows.Forms.Panel
    Public WithEvents txtBourseNbJours As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Public WithEvents lblTitreBourseTauxPart As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtBourseTauxPart As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Public WithEvents lblTitreBourseNbJours As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtBourseMontant As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents chkBoursePaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents lblTitreBourseMontant As Infragistics.Win.Misc.UltraLabel
    Public WithEvents grdRappelSubvention As VELRELIA.ControlsLook.TS_Grid
    Public WithEvents txtTotalReaffectations As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalReaffectations As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalEncaissement As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalEncaissement As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTitreTotalRemboursement As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalRemboursement As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    ''' <summary>
    ''' Friend fields are visible only inside this assembly, unlike the Public control fields around
    ''' them, so code in other assemblies cannot reach these controls through the form.
    ''' </summary>
    Friend WithEvents grdHistorique As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreIdentiteHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox17 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cboHistoriqueAnneeScolaire As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdHistoriqueImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    ''' <summary>
    ''' An UltraTabControl keeps controls that appear on every tab in its
    ''' UltraTabSharedControlsPage, and controls for a single tab in that tab's UltraTabPageControl.
    ''' That is why a shared page and two page controls are declared next to it.
    ''' </summary>
    Public WithEvents tabConstatation As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConstatation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageRappelsConstatation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' These labels keep numbered default names, so the names carry no hint of their role and must
    ''' be used exactly as declared.
    ''' </summary>
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Same layout as tabConstatation: one shared-controls page and two tab page controls.
    ''' </summary>
    Public WithEvents tabSubventions As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage5 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageSubventions As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageRappelsDeductions As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Child controls go on the UltraExpandableGroupBoxPanel, not on the group box itself, so
    ''' collapsing the group box hides whatever sits on pnlSubventionsTaux.
    ''' </summary>
    Friend WithEvents grpExpSubventionsTaux As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents pnlSubventionsTaux As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Letters A, B, C and D each have the same five fields: an UltraCurrencyEditor named
    ''' txtSubventionTauxX, an UltraCombo named cboSubventionTauxX, a motif combo, an amount editor
    ''' ending in Mnt, and a PaiementSepare check editor. Letter Z repeats the same five further
    ''' down.
    ''' </summary>
    Public WithEvents chkSubventionTauxAPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents txtSubventionTauxB As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtSubventionTauxD As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtSubventionTauxC As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtSubventionTauxA As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents cboSubventionTauxA As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents chkSubventionTauxDPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents chkSubventionTauxCPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents chkSubventionTauxBPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents cboSubventionTauxD As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxC As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxB As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxAMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxDMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxCMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxBMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents txtSubventionTauxAMnt As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtSubventionTauxDMnt As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtSubventionTauxCMnt As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents txtSubventionTauxBMnt As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Public WithEvents grdAvance As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' optEditionAvis, optEditionDemandeRIB and optEditionAppelPaiement are separate UltraOptionSet
    ''' fields, so each keeps its own checked item.
    ''' </summary>
    Public WithEvents optEditionAvis As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Public WithEvents grpAppelPaiement As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents grdAppelPaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Public WithEvents grpEditionImprimer As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents cboEditionImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Public WithEvents cmdEditionImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Public WithEvents txtPasConstate As Infragistics.Win.Misc.UltraLabel
    Public WithEvents grpDateDerniereConstat As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' These five fields keep generated default names such as UltraTextEditor1 and
    ''' TS_BoutonEditer1, so nothing in their names ties them to the neighbouring edition controls.
    ''' </summary>
    Public WithEvents UltraTextEditor1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents TS_BoutonEditer1 As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents TS_SelectPrinter1 As VELRELIA.ControlsLook.TS_SelectPrinter
    Public WithEvents TS_BoutonPrint1 As VELRELIA.ControlsLook.TS_BoutonPrint
    Public WithEvents TS_SelectGrid1 As VELRELIA.ControlsLook.TS_SelectGrid
    Public WithEvents txtDateDerniereConstat As Infragistics.Win.Misc.UltraLabel
    Public WithEvents optEditionDemandeRIB As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Public WithEvents optEditionAppelPaiement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Public WithEvents lblTitreContentieux As Infragistics.Win.Misc.UltraLabel
    Public WithEvents dtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    ''' <summary>
    ''' lblTitreDate is a plain System.Windows.Forms.Label, unlike most title labels here, which are
    ''' UltraLabel.
    ''' </summary>
    Public WithEvents lblTitreDate As System.Windows.Forms.Label
    Public WithEvents cmdEditerAvisTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerAvisBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerAvisHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerFacture As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerRelance2Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerRelance2Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerRelance3Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Public WithEvents cmdEditerRelance3Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    ''' <summary>
    ''' Each talon, bas or haut variant of the first reminder and of the payment call pairs a Friend
    ''' UltraCombo with a Public TS_BoutonEditer field of the same suffix.
    ''' </summary>
    Friend WithEvents grpRelance1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance1Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdEditerRelance1Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionRelance1Bas As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdEditerRelance1Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpEditionAppelPmt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionAppelPmtTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdEditerAppelPmtTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAppelPmtBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdEditerAppelPmtBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAppelPmtHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cmdEditerAppelPmtHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Four UltraTextEditor fields whose names start with txtTest, each next to a numbered
    ''' UltraLabel, plus the UltraButton cmdTestReequilibrerCreance.
    ''' </summary>
    Friend WithEvents txtTestResteDu As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTestContentieux As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTestCreancePassee As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTestCreance As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdTestReequilibrerCreance As Infragistics.Win.Misc.UltraButton
    Public WithEvents tabPageEvenement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Public WithEvents lblTitreIdentiteEvenement As Infragistics.Win.Misc.UltraLabel
    Public WithEvents UltraPictureBox22 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents grpPeriodeEventFiche As System.Windows.Forms.GroupBox
    Public WithEvents dtEvenFiche As VELRELIA.ControlsLook.TS_Periode
    Public WithEvents cmdPrintModifFiche As VELRELIA.ControlsLook.TS_BoutonPrint
    Public WithEvents grdEvenFiche As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' The alert indicators mix plain WinForms Labels and PictureBox with Infragistics
    ''' UltraPictureBox, so their image and text members differ by type.
    ''' </summary>
    Public WithEvents lblAlertBloque As System.Windows.Forms.Label
    Public WithEvents imgAlertBloque As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents imgAlertPerime As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents lblAlertPerime As System.Windows.Forms.Label
    Public WithEvents imgAlertOpposition As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents lnkFormuleCalcul As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdEditerDemandeRIB As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents lblTitreSituationActuelle As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtChangementQualiteDetecte As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTotalRemboursementAttenteValidation As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTotalEncaissementAttenteValidation As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalPaiementSepare As Infragistics.Win.Misc.UltraLabel
    Public WithEvents txtTotalPaiementSepareJournal As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents lblTitreTotalPaiementSepareJournal As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lblTotalPaiementSepareJournalAttenteValidation As Infragistics.Win.Misc.UltraLabel
    Public WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents lblTotalEncaissementKiosk As Infragistics.Win.Misc.UltraLabel
    Public WithEvents lnkDebug As System.Windows.Forms.LinkLabel
    Public WithEvents pnlRemiseVariable As System.Windows.Forms.Panel
    Public WithEvents pnlCreance As System.Windows.Forms.Panel
    Public WithEvents pnlRappelConstat As System.Windows.Forms.Panel
    Public WithEvents pnlRappelDeductions As System.Windows.Forms.Panel
    Friend WithEvents tabPageExtraitCompte As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Public WithEvents ctrlHoteExtraitCompte As VELRELIA.TSCompta.TS_HoteExtraitCompte
    Friend WithEvents grpAvisDetailleOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAvisDetailleCacherJoursForfait As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' The Z letter repeats the five-field pattern of letters A to D: rate editor, combo, motif
    ''' combo, amount editor and separate-payment check editor.
    ''' </summary>
    Public WithEvents txtSubventionTauxZMnt As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents cboSubventionTauxZMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cboSubventionTauxZ As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents txtSubventionTauxZ As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Public WithEvents chkSubventionTauxZPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdInfosFoyer As Infragistics.Win.Misc.UltraButton
    Public WithEvents imgAlertOppositionFutur As System.Windows.Forms.PictureBox
    Public WithEvents chkAvisDetailleELIOR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Public WithEvents imgAlertPrelev As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Public WithEvents lblAlertPrelev As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its ctrl prefix, this field is typed as an UltraTabPageControl. The TS_HoteMail
    ''' control is the separate field ctrlHoteMail on the next line.
    ''' </summary>
    Public WithEvents ctrlHoteEmail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Public WithEvents ctrlHoteMail As VELRELIA.TSGlobal.TS_HoteMail
    Public WithEvents lblTitreRecapTranche As Infragistics.Win.Misc.UltraLabel
    Public WithEvents pnlInfosFoyer As System.Windows.Forms.Panel
    Public WithEvents txtRecapTranche As Infragistics.Win.UltraWinEditors.UltraTextEditor

    ''' <summary>
    ''' The square brackets around Global escape the keyword, so VELRELIA.[Global] is read as a
    ''' namespace named Global inside VELRELIA rather than as the Global root qualifier.
    ''' </summary>
    Private _Hote_EleCom As VELRELIA.[Global].TypeHote
    ''' <summary>
    ''' Starts at 0 until a value is assigned, so 0 is what any reader of this field sees before
    ''' that.
    ''' </summary>
    Private _Hote_Id As Integer

    ''' <summary>
    ''' Being WithEvents, handlers declared with Handles fEditeurRTF.Event run only while an
    ''' frmEditeurRTF instance is assigned here. Setting the field to Nothing detaches them.
    ''' </summary>
    Private WithEvents fEditeurRTF As VELRELIA.Forms.frmEditeurRTF

    ''' <summary>
    ''' Both ids are Integer fields that default to 0 until assigned.
    ''' </summary>
    Private HoteInfos_Id As Integer
    Private HoteMemo_Id As Integer

    ''' <summary>
    ''' Both flags start as False, the Boolean default, until something sets them.
    ''' </summary>
    Private HoteFicheBloque As Boolean
    Private HoteFicheSupprime As Boolean

    ''' <summary>
    ''' The field has the same name as its type. Inside this class an unqualified Creance names the
    ''' field, so reaching members declared Shared on the Creance type needs a qualified type name.
    ''' The field is Nothing until an instance is assigned.
    ''' </summary>
    Private Creance As Creance



    ''' <summary>
    ''' Holds a VELRELIA.Config.XMLConfig reference that stays Nothing until assigned, so any member
    ''' read through it needs an instance first.
    ''' </summary>
    Private xmlConfigAvis As VELRELIA.Config.XMLConfig



End Class
