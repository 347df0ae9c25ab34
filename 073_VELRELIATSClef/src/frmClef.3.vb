Partial Public Class frmClef
    Inherits VELRELIA.Forms.FormTS
End Class
