#Region "Imports"
#End Region

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

End Class
