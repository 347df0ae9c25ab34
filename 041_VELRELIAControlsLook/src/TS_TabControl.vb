''' <summary>The tab control of the module windows: an UltraTabControl in the suite's look.</summary>
Public Class TS_TabControl
    Inherits Infragistics.Win.UltraWinTabControl.UltraTabControl

    Public Sub New()
    End Sub

    ''' <summary>Constructeur des designers : le contrôle est ajouté aux composants de la fenêtre.</summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        container.Add(Me)
    End Sub
End Class
