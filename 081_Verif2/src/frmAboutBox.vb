''' <summary>
''' A propos du banc de test (lien de version de la fenêtre principale).
''' </summary>
Public Class frmAboutBox
    Inherits VELRELIA.Forms.AboutForm

    Public Sub New()
        MyBase.New(Application.ProductName, Application.ProductVersion)
    End Sub

End Class
