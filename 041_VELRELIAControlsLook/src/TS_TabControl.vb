''' <summary>The tab control of the module windows: an UltraTabControl in the suite's look.</summary>
Public Class TS_TabControl
    Inherits Infragistics.Win.UltraWinTabControl.UltraTabControl
End Class
