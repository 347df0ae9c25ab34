''' <summary>
''' RunInstaller(True) lets the installation tool discover and run this installer.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()
        'Appel requis par le Concepteur de composants
        InitializeComponent()

    End Sub

End Class
