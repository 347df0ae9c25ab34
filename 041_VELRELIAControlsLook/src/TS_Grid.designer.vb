Partial Class TS_Grid
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents grd As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents StatusBarGrid As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents grdExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents lblClear As System.Windows.Forms.Label
End Class
