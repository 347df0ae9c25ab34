''' <summary>
''' Open-file dialog of the photo window. The main window hands it its messages while the photo
''' window is open (frmMain.WndProc); the dialog itself is the standard one, so it has nothing to
''' do with them.
''' </summary>
Public Class FileDialogExt
    Inherits System.ComponentModel.Component

    Public Sub WndProc(ByRef m As System.Windows.Forms.Message)
    End Sub

End Class
