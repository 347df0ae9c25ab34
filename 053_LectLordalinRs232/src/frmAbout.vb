''' <summary>
''' A propos de l'outil (toolAbout) : la boîte A propos de VELRELIA.Forms, avec le nom et la version
''' de ce programme.
''' </summary>
Public Class frmAbout
    Inherits VELRELIA.Forms.AboutForm

    Public Sub New()
        MyBase.New(Application.ProductName, Application.ProductVersion, , "Paramétrage d'un lecteur Lordalin sur port série")
    End Sub

End Class
