Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tabRemiseOrdre As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage4 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageRemiseOrdreQualiteInitiale As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
