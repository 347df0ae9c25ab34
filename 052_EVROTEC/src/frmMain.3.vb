Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

End Class
