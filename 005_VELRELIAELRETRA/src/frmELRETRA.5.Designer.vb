Partial Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents cmdEditerLettreRecouvHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpEtatExecutoire As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionEtatExecutoireBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerEtatExecutoireBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionEtatExecutoireHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerEtatExecutoireHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpLettreContentieuse As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionLettreContTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerLettreContTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionLettreContCorps As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerLettreContCorps As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents triEditionAppelPaiement As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterAppelPaiement As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpEditionAppelPmt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionAppelPmtTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAppelPmtTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAppelPmtBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAppelPmtBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAppelPmtHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAppelPmtHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grdAppelPaiementOption As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grpAppelPaiement As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionGestionFinancePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents lblTitreEditionGestionFinancePeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents optEditionSubvention As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreHistoPeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboHistoPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents triEditionHistoriqueELRETRA As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterEditionHistoriqueELRETRA As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triEditionAvanceEnAttente As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterEditionAvanceEnAttente As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpAvanceEnAttenteTypeAvance As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grdAvanceEnAttenteTypeAvance As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cmdConfigTauxStat As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAvisDetailleBoursierNon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetailleBoursierOui As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetaillePrelevableNon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetaillePrelevableOui As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAvisDetailleNonConstateNon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetailleNonConstateOui As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAvisDetailleAvisRecuNon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetailleAvisRecuOui As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdEffectifBordereauELRETRA As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdEffectifBordereauELRETRA As Infragistics.Win.Misc.UltraButton

End Class
