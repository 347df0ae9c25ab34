Imports VELRELIA.PassefacileManagement.Hotes.Hote
Imports VELRELIA.PassefacileManagement.Hotes
Imports VELRELIA.Forms.Conversions
Imports VELRELIA.RestoManagement
Imports VELRELIA.Forms
Imports VELRELIA.Forms.Validations
Imports VELRELIA.PassefacileManagement.Stats
Imports VELRELIA.PassefacileManagement.Prestataires
Imports VELRELIA.PassefacileManagement.General
Imports VELRELIA.Forms.Config
Imports VELRELIA.PassefacileManagement.Articles
Imports VELRELIA.DriverPIC
Imports VELRELIA.PassefacileManagement.Reservations
Imports VELRELIA.Database
Imports VELRELIA.PassefacileManagement.Divisions
Imports VELRELIA.PassefacileManagement.Plannings
Imports VELRELIA.ControlsLook.DataGridViewLayout
Imports VELRELIA.PassefacileManagement.Domicile
Imports VELRELIA.PassefacileManagement.Compta
Imports VELRELIA.Forms.Affichages
Imports VELRELIA.PassefacileManagement
Imports VELRELIA.PassefacileManagement.Hotes.Paiement
Imports VELRELIA.Forms.Ressources

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS
#Region " Windows Form Designer generated code "

#End Region

End Class
