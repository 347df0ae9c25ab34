Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents tabPageRib As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigurationRib As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpRecap As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tabPageELRETRA As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage6 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
End Class
