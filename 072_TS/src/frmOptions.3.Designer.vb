Partial Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

#Region " Windows Form Designer generated code "

#End Region

End Class
