Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Partial Public Class frmSelf
    Inherits Forms.FormTS
End Class
