#Region "Imports"
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabControl
#End Region

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region "Déclarations des Contrôles"

#End Region

End Class
