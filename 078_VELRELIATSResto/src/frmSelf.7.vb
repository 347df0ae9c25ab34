' Adds an UltraChart control field to this partial form class.
Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' WithEvents lets methods in this class handle the chart's events through Handles clauses.
    ''' </summary>
    Private WithEvents chartStat As Infragistics.Win.UltraWinChart.UltraChart
End Class
