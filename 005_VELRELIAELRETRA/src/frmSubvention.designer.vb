Partial Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents tabFondsSociaux As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TS_TabControl1 As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabSubvention As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageSubvention As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageSubventionPeriode As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdSubvention As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSubvention As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboFiltrePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grdSubventionPeriode As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSubventionPeriode As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdSubventionMotif As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSubventionMotif As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdRappelPeriodePrecedente As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabPageSubventionVar As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageSubventionVarTranche As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdSubventionVar As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSubventionVar As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboFiltrePeriodeTranche As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfosSubventionVarTranche As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfosSubventionVarTranche As System.Windows.Forms.Label
    Friend WithEvents BoutonsBareme As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdBareme As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdSubventionVarTranche As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSubventionVarTranche As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdRappelPeriodePrecedenteSubventionVarTranche As Infragistics.Win.Misc.UltraButton
End Class
