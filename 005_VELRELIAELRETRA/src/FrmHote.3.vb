Imports VELRELIA.ControlsLook
Imports VELRELIA.Environnement
Imports VELRELIA.Security
Imports VELRELIA.Message
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.GestionSerrures
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Valeurs
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Graphisme
Imports VELRELIA.ELRETRA.frmListeAideOrigine
Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations "

#End Region

End Class
