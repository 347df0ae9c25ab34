Imports VELRELIA.ControlsLook

Partial Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents chkAutorisationStgPassageMulti As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreExploitSelf_NbMulti_Stg_Arg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreExploitSelf_NbMulti_Stg_For As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cptExploitSelf_NbMulti_Stg_Arg As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cptExploitSelf_NbMulti_Stg_For As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboEtab As TS_ComboEtab
    Friend WithEvents BoutonsExploitation As TS_BoutonsEditDetail
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents grdHistoResto As TS_Grid
    Friend WithEvents chkHistoSelfCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageCarteSpeciale As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdCarteSpecial As TS_Grid
    Friend WithEvents lblTitreCarteSpeciale As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCarteSpecial As TS_BoutonsEditDetail
    Friend WithEvents cboHistoEtab As TS_ComboEtab
    Friend WithEvents tabPageStats As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TS_ComboTri1 As TS_ComboTri
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents TS_ComboTri2 As TS_ComboTri
    Friend WithEvents TS_ComboTri3 As TS_ComboTri
    Friend WithEvents TS_ComboTri5 As TS_ComboTri
    Friend WithEvents TS_ComboTri6 As TS_ComboTri
    Friend WithEvents TS_ComboTri7 As TS_ComboTri
    Friend WithEvents grpRepasEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriodeEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriodeStat As System.Windows.Forms.GroupBox
    Friend WithEvents optGraphStat As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents filterJournalPassage As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterJournalAnomalie As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterJournalOubliCarte As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterTotalRepas As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterDetailMois As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterRecapMois As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterRepasConso As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents tsPeriodeStat As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents TS_ComboTri4 As TS_ComboTri
    Friend WithEvents tabPagePrevisionRepas As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitrePrevisionRepas As System.Windows.Forms.Label
    Friend WithEvents grdPrevisionRepas As TS_Grid
    Friend WithEvents cmdHistoAppliquer As TS_BoutonAppliquer
    Friend WithEvents EditionUsage As TS_ChkUsage
    Friend WithEvents PrevisionUsage As TS_OptUsage
    Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cboImprimante As TS_SelectPrinter
    Friend WithEvents chkExploitSelf_Save_Tentative As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
