Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents tabPageRegroupement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpCompteBeneficiaire As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboCompteBeneficiaire As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompteBeneficiaire As System.Windows.Forms.Label
    Friend WithEvents lblTitreSoldeBeneficiaire As System.Windows.Forms.Label
    Friend WithEvents lblSoldeBeneficiaire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpCreanceBeneficiaire As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTotalRegroupement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDonateurs As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents IdentiteBeneficiaire As VELRELIA.ControlsActif.TS_IdentiteHote
    Friend WithEvents lblTitreRegroup As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UltraCombo1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdCompte As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents filterDonateurs As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents optNbDonateur As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents imgRegroupTS As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgRepartTS As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents chkOnlyNonSoldees As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlELRETRARegroupement As System.Windows.Forms.Panel
    Friend WithEvents chkRegroupementOnlyNonSoldees As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grdCreanceBeneficiaire As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents imgEtape5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdImprimerHisto As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdRepriseDonateur As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgRegroupELRETRA As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgRepartELRETRA As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdRepriseDonateurRegroupement As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdComblerTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdTransferer As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdRegrouper As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdRecherche As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPropagerMontant As System.Windows.Forms.Button
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreMontant As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tabPageMultiple As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpParamMultiple As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdPropagerMultipleMontant As System.Windows.Forms.Button
    Friend WithEvents lblTitreMultipleCompteDebit As System.Windows.Forms.Label
    Friend WithEvents txtMultipleMontant As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboMultipleCompteDebit As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreMultipleCompteCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMultipleMontant As Infragistics.Win.Misc.UltraLabel

End Class
