Imports System.Windows.Forms

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsAnnexe
Imports VELRELIA.Database

Imports TSCompta

Partial Public Class frmCafet
	Inherits FormTS

	Friend WithEvents grdArticle As TS_Grid
	Friend WithEvents grpApercu As System.Windows.Forms.GroupBox
    Friend WithEvents txtConfigNumTicket As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
	Friend WithEvents txtConfigNumReleve As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
	Friend WithEvents tabEcrans As Infragistics.Win.UltraWinTabControl.UltraTabControl
	Friend WithEvents UltraTabSharedControlsPage4 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents tabPageEcran1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents cboCaisse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents GroupeBoutons As VELRELIA.ControlsLook.TS_BoutonCafetGroupe
    Friend WithEvents BoutonCafetApercu As VELRELIA.ControlsLook.TS_BoutonCafet
	Friend WithEvents txtModifTextOnglet As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents cmdDebitManuelMultiple As TS_BoutonSelection
	Friend WithEvents BoutonsHistoSupprimer As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
	Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboHistoEtab As VELRELIA.ControlsLook.TS_ComboEtab
	Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
	Friend WithEvents chkHistoCafetCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
	Friend WithEvents grdHistoResto As TS_Grid
	Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents grdEditionArticle As TS_SelectGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents cboEditionSousFamille As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionFamille As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdEditionSyntheseUser As TS_SelectGrid
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TS_Periode2 As TS_Periode
    Friend WithEvents TS_SelectGrid3 As TS_SelectGrid
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage5 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents grdEditionCaisse As TS_SelectGrid
	Friend WithEvents filterEditionPassage As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdImprimer As TS_BoutonPrint
    Friend WithEvents triEditionPassage As TS_ComboTri
	Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblAstuces As System.Windows.Forms.Label
    Friend WithEvents lblTexteAstuce1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsSousFamille As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdSousFamille As VELRELIA.ControlsLook.TS_Grid
End Class
