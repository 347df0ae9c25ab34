Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents cmdEncaisser As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdAjouterHote As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdOpposition As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdImprimerHote As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdSupprimerHote As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents imgReinitBouton As System.Windows.Forms.PictureBox
    Friend WithEvents imgDeverrouillerBouton As System.Windows.Forms.PictureBox
    Friend WithEvents imgVerrouillerBouton As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents lblHote_Id As System.Windows.Forms.Label
    Friend WithEvents tabHote As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents tabConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage9 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfigurationRib As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ctrlHoteRib As VELRELIA.TSCompta.TS_HoteRib
    Friend WithEvents tabPageConfigurationOpposition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdGererOpposition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lnkPropagerOpposition As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents BoutonsOpposition As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdOpposition As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraPictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitreConfigOpposition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdNettoyerOpposition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabPageConfigurationQuota As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdCalculQuota As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lnkPropagerQuota As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents cmdNettoyerQuota As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents BoutonsQuota As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdQuota As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreConfigurationQuota As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationPlanning As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optPresenceAbsence As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblAbsent2 As System.Windows.Forms.Label
    Friend WithEvents lblAbsent1 As System.Windows.Forms.Label
    Friend WithEvents cmdPlanningEffacer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
