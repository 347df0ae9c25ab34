Partial Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

End Class
