Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents lblPresent2 As System.Windows.Forms.Label
    Friend WithEvents lblPresent1 As System.Windows.Forms.Label
    Friend WithEvents lnkPropagerPlanning As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents UltraPictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents calPlanningPresence As Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
    Friend WithEvents BoutonsPlanningPresence As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreConfigurationPlanning As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationMessage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lnkPropagerMessage As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents UltraPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitreConfigurationMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsMessage As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdMessage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents dtMajorationHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdImprimerMajorationHisto As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lnkPropagerMajoration As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents UltraPictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents grdMajorationHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdMajoration As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsMajorationHisto As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents BoutonsMajoration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitrePlageHoraire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdRTFEspaceNum As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimerLoginPwdEspaceNum As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents chkEspaceNum As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents UltraPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsEspaceNum As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageSelf As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageReservation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageRetards As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageAcces As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCle As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
