Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmAide
	Inherits VELRELIA.Forms.FormTS
#Region " Windows Form Designer generated code "
#End Region


End Class
