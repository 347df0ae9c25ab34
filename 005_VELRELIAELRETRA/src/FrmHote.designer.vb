Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraPictureBox10 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageGeneral As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabHote As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabGeneral As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageIdentite As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage9 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageAcces As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPagePhotocopie As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents tabPageDocument As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpFiche As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboFiltreEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents tabPageCle As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
