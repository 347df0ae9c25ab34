Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.Data.Database
Imports VELRELIA.TSAcces.Data.DataClass
Imports VELRELIA.Data.Affichage
Imports VELRELIA.Data.Conversion
Imports VELRELIA.Data.Edition
Imports VELRELIA.Global.Config
Imports VELRELIA.Global.Environnement
Imports VELRELIA.Controls
Imports VELRELIA.Data.DateTime
Imports VELRELIA.TSAcces.Web.WS

Imports Infragistics.Win.UltraWinGrid


Partial Public Class frmAcces
    Inherits VELRELIA.Forms.FormTS


#Region " Code généré par le Concepteur Windows Form "

#End Region

End Class
